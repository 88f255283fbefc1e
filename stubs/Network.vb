' Stand-in for one member of Mono's Visual Basic runtime, compiled in only off Windows: Mono's
' Network.DownloadFile does not create the destination's folder, as the .NET Framework's does.
' My.Computer.Network hands out this subclass, whose DownloadFile creates the folder and then
' calls the runtime's.
Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly _network As New FolderCreatingNetwork()

        Public Shadows ReadOnly Property Network As FolderCreatingNetwork
            Get
                Return _network
            End Get
        End Property

    End Class

    Friend Class FolderCreatingNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(address As String, destinationFileName As String)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(destinationFileName))
            MyBase.DownloadFile(address, destinationFileName)
        End Sub

    End Class

End Namespace
