// Stand-in for SQL Server, written for this project's tests and local runs: not a real database server.
// It answers the SqlClient TDS protocol on 127.0.0.1 and runs the SQL on SQLite.
// Usage: SqlServerStandIn --port 14330 --schema site/App_Data/schema.sql --db data/shop.db
// A missing --db file is created from the schema (tables, procedures, seed rows); an existing one is opened as it
// is, and only the schema's CREATE PROCEDURE batches are read again (procedures live in memory).
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Text.RegularExpressions;
using SqlServerStandIn;

CultureInfo.DefaultThreadCurrentCulture = CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;
string Arg(string name, string def) => Array.IndexOf(args, name) is var i and >= 0 && i + 1 < args.Length ? args[i + 1] : def;
int port = int.Parse(Arg("--port", "14330"));
string schema = Arg("--schema", null), dbPath = Arg("--db", "shop.db");

bool fresh = !File.Exists(dbPath);
if (fresh && Path.GetDirectoryName(Path.GetFullPath(dbPath)) is { } dir) Directory.CreateDirectory(dir);
Engine.Open(dbPath);
if (schema != null)
    foreach (var batch in Regex.Split(File.ReadAllText(schema), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
        if (batch.Trim() != "" && (fresh || TSql.IsCreateProc(batch)))
            foreach (var e in Engine.Batch(batch).Errors)
                Console.Error.WriteLine($"schema: {e}\n  in batch: {batch.Trim().Split('\n')[0].Trim()}");

var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"listening on 127.0.0.1:{port}");
while (true)
{
    var c = listener.AcceptTcpClient();
    new Thread(new TdsSession(c).Run) { IsBackground = true }.Start();
}
