' Stand-in for My.Computer.Network.DownloadFile(address, destinationFileName) under Mono, whose Visual
' Basic runtime does not create the destination folder as the Windows one does: CheckDataBaseFile
' downloads the database parts into a Download folder that does not exist yet. The other members
' are the runtime's own.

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

    End Class

End Namespace
