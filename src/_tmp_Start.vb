' TEMPORARY stand-in until the real code lands; delete this file then.
Public Class frmStart
    Inherits Form
End Class
Public Class AboutBox1
    Inherits Form
End Class
