' Stand-in for one member of Mono's Windows Forms: Form.Close of the note panel (frmPanel).
' Mono raises LostFocus while a closed form is being disposed, and frmPanel_LostFocus closes the
' panel: Close -> Dispose -> LostFocus -> Close repeated until the stack overflowed. On Windows a
' form that is being disposed is not closed again; here neither.
Partial Class frmPanel
    Public Shadows Sub Close()
        If Not Disposing Then MyBase.Close()
    End Sub
End Class
