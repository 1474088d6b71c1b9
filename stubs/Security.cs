// Stand-in for the Security helper that clsConnect uses to decrypt its TripleDES-encrypted
// connection string. The owner forbids a working decoder in this project, so it refuses with a clear
// exception.
using System;

public static class Security
{
    public static string Decrypt_TripleDES(string cipherText)
    {
        throw new NotSupportedException("Security.Decrypt_TripleDES: the encrypted connection string is not decoded in this build.");
    }
}
