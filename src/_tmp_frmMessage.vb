' TEMPORARY stand-in until the real code lands; delete this file then.
Public Class frmMessage
    Inherits Form
    Public Function StringWord(ByVal n As Integer) As String
        Return "W" & n
    End Function
    Public Function StringDisplay(ByVal n As Integer) As String
        Return "D" & n
    End Function
    Public Function ChordName(ByVal n As Integer) As String
        Return "C" & n
    End Function
    Public Function Advice(ByVal n As Integer) As String
        Return ""
    End Function
    Public Function Advice(ByVal s As String) As String
        Return ""
    End Function
    Public Sub ReMake_Message()
    End Sub
    Public Sub ButtonCorrect()
    End Sub
End Class
