' TEMPORARY stand-in until the real code lands; delete this file then.
Public Module TmpLicence
    Public IsLicense As Boolean
    Public colLiEntry As New Collection
    Public colLocalEntry As New Collection
    Public EncodeID1B As String, EncodeID1E As String, EncodeID1S As String
    Public Function IsLicensekey(ByVal k As String) As Boolean
        Return False
    End Function
    Public Function IsEntry(ByVal k As String) As Boolean
        Return False
    End Function
    Public Sub EntryCollection()
    End Sub
    Public Function Encryption(ByVal s As String, ByVal b As Boolean) As String
        Return ""
    End Function
    Public Function VolumeSerialNumber() As String
        Return ""
    End Function
    Public Function CleanUpText(ByVal s As String, ByVal b As Boolean) As String
        Return ""
    End Function
    Public Function CreatorsID(ByVal s As String) As Boolean
        Return False
    End Function
End Module
Public Module TmpLicence2
    Public EnCodeID2B As String, EnCodeID2E As String, EnCodeID2S As String, EnCodeID3 As String, EnCodeID4 As String
End Module
