' Stand-in for two members of My.Computer.Network under Mono, whose Visual Basic runtime gets them
' wrong: DownloadFile(address, destinationFileName) does not create the destination folder as the
' Windows one does (CheckDataBaseFile downloads into a Download folder that does not exist yet),
' and UploadFile with showUI fails building its progress dialog (Publicar), so the upload runs
' without that dialog. The other members are the runtime's own.

Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly _network As New MyNetwork

        Public Shadows ReadOnly Property Network As MyNetwork
            Get
                Return _network
            End Get
        End Property

    End Class

    Friend Class MyNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String)
            destinationFileName = destinationFileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(destinationFileName))
            MyBase.DownloadFile(address, destinationFileName)
        End Sub

        Public Overloads Sub UploadFile(ByVal sourceFileName As String, ByVal address As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer)
            MyBase.UploadFile(sourceFileName, address, userName, password, False, connectionTimeout)
        End Sub

    End Class

End Namespace
