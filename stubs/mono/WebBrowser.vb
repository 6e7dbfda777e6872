' Stand-in for one member of Mono's Windows Forms: the engine of frmRegist's WebBrowser.
' Mono's browser engine here is a null one that all browsers share, and the disposal or
' collection of any browser shuts it down, though others live on. A browser that first reaches
' the engine after that gets none, and its Refresh throws; Mono refreshes a browser whenever its
' form is disabled, as MessageBox.Show does, so after an earlier registration dialog had been
' collected, frmRegist's messages failed with "Object reference not set" and froze the program.
' On Windows a browser without a page refreshes nothing. Here the engine is started again as the
' dialog loads, and the dialog's browser takes it at once (Stop does nothing else without a page).
Partial Class frmRegist
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Type.GetType("Mono.WebBrowser.Manager, Mono.WebBrowser").GetMethod("GetNewInstance", Type.EmptyTypes).Invoke(Nothing, Nothing)
        WebBrowser1.Stop()
        MyBase.OnLoad(e)
    End Sub
End Class
