' Stand-in for one member of Mono's Windows Forms: the key pre-processing of frmMain.
' frmMain moves a note (Up, Down), the insert point (Left, Right) and plays or stops (Space)
' inside its IsInputKey. Windows asks IsInputKey once for such a key (its pre-processing
' remembers the answer); Mono asks twice, in PreProcessMessage and again after it, so one press
' moved two steps and Space started and stopped at once. Here IsInputKey is asked once, in the
' key's preview, which Mono consults first: a key that it takes is then dispatched without the
' other two questions.
Partial Class frmMain
    Protected Overrides Sub OnPreviewKeyDown(ByVal e As PreviewKeyDownEventArgs)
        MyBase.OnPreviewKeyDown(e)
        If Not e.IsInputKey Then e.IsInputKey = IsInputKey(e.KeyData)
    End Sub
End Class
