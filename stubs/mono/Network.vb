' Stand-in for one member of Mono's Visual Basic runtime: My.Computer.Network.DownloadFile.
' Windows creates the destination's folder when it does not exist yet, and frmDownload relies on
' that for DocFolderPath and the Temp\Exercises\... folders of the downloaded exercises; Mono's
' throws DirectoryNotFoundException instead. Here the folder is made first, and the download is
' Mono's own. The path may use either separator, as the program's paths do.
Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly FolderMakingNetwork As New Network

        Public Shadows ReadOnly Property Network() As Network
            Get
                Return FolderMakingNetwork
            End Get
        End Property
    End Class

    Friend Class Network
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Private Sub MakeFolder(ByVal FileName As String)
            IO.Directory.CreateDirectory(FileName.Substring(0, Math.Max(FileName.LastIndexOf("/"c), FileName.LastIndexOf("\"c))))
        End Sub

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String)
            MakeFolder(destinationFileName)
            MyBase.DownloadFile(address, destinationFileName)
        End Sub

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String)
            MakeFolder(destinationFileName)
            MyBase.DownloadFile(address, destinationFileName, userName, password)
        End Sub

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            MakeFolder(destinationFileName)
            MyBase.DownloadFile(address, destinationFileName, userName, password, showUI, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
