' Stand-in for two members of Mono's Windows Forms: MouseEnter and MouseLeave of the chord
' labels. ChordLabel_MouseEnter and _MouseLeave hide the label, resize it and show it again.
' Mono raises MouseLeave when a label under the pointer is hidden and MouseEnter when it is shown,
' so the two handlers called each other without end. On Windows they come only when the pointer
' crosses the label's edge, or another control comes between; here those are the ones passed on.
Partial Class ChordLabel
    Private PointerInside As Boolean

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        If PointerInside OrElse Not UnderPointer() Then Exit Sub
        PointerInside = True
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        If UnderPointer() Then Exit Sub
        PointerInside = False
        MyBase.OnMouseLeave(e)
    End Sub

    ' Whether this label is the one shown under the pointer.
    Private Function UnderPointer() As Boolean
        Return Parent.GetChildAtPoint(Parent.PointToClient(MousePosition), GetChildAtPointSkip.Invisible) Is Me
    End Function
End Class
