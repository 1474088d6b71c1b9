Imports System.Drawing
Imports System.Drawing.Imaging

' The captcha image: draws the code held in Session("CaptchaImageText") as a JPEG.
Public Class JpegImage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A code is created only when none exists, so reloading the image shows the same code: the
        ' first five hex characters of a new GUID with its dashes removed.
        If Session("CaptchaImageText") Is Nothing Then
            Session("CaptchaImageText") = Guid.NewGuid.ToString().Replace("-", String.Empty).Substring(0, 5)
        End If
        Dim code As String = Session("CaptchaImageText").ToString()
        ' Using disposes the bitmap, graphics and font even if the save throws.
        Using bmp As New Bitmap(100, 30), g As Graphics = Graphics.FromImage(bmp), font As New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
            g.Clear(Color.White)
            g.DrawString(code, font, Brushes.DarkBlue, 8, 3)
            Response.Clear()
            Response.ContentType = "image/jpeg"
            ' No-cache makes the browser fetch the image again instead of showing an old code.
            Response.Cache.SetCacheability(HttpCacheability.NoCache)
            bmp.Save(Response.OutputStream, ImageFormat.Jpeg)
        End Using
        ' Ends the response, so no page markup follows the JPEG bytes.
        Response.End()
    End Sub
End Class
