' Stand-in for one member of Mono's Windows Forms: the MdiParent setter of the docked windows.
' frmBase_Load makes each window an MDI child of frmBase and then puts it into a panel of
' frmBase. Windows allows that; Mono refuses to add a form that has an MDI parent to any control
' but that parent. Here setting MdiParent takes the window off the top level, as Windows does,
' and the following Parent assignment places it in its panel.
' These windows have neither control box nor text, so Windows gives them no caption; Mono draws
' its own caption and frame on a form inside another control whatever its style, and only leaves
' them off a form without border style. So the setter sets that style as well.

Partial Class frmMain
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class

Partial Class frmMessage
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class

Partial Class frmIndicator
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class

Partial Class frmControl
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class

Partial Class frmIO
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class

Partial Class frmChord
    Public Shadows WriteOnly Property MdiParent() As Form
        Set(ByVal value As Form)
            TopLevel = False
            FormBorderStyle = FormBorderStyle.None
        End Set
    End Property
End Class
