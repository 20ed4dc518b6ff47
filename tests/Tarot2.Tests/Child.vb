''' <summary>
''' The test assembly run as a program: runs one job of the program in a process of its own, for
''' the jobs that end the process (closing the board ends it).
''' </summary>
Public Module Child

    Public Sub Main(args As String())
        Select Case args(0)
        End Select
    End Sub

End Module
