''' <summary>
''' Run glue for Mono, not part of the shop (README). Mono remembers, on a thread, where an earlier request caught an
''' exception, and then lets the next Response.End that a page calls inside Try/Catch run on instead of ending the
''' page. Before each page runs, a caught and reset abort clears that memory. Registered in Web.config.
''' </summary>
Public Class MonoResponseEndModule
    Implements IHttpModule

    Public Sub Init(ByVal context As HttpApplication) Implements IHttpModule.Init
        AddHandler context.PreRequestHandlerExecute, AddressOf ClearAbortState
    End Sub

    Private Sub ClearAbortState(ByVal sender As Object, ByVal e As EventArgs)
        Try
            System.Threading.Thread.CurrentThread.Abort()
        Catch ex As System.Threading.ThreadAbortException
            System.Threading.Thread.ResetAbort()
        End Try
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
