Imports System.Reflection

''' <summary>
''' The test assembly run as a program: runs one job of the program in a process of its own, for
''' the jobs that end the process (closing the board ends it), or a test by its name.
''' </summary>
Public Module Child

    Public Sub Main(args As String())
        Select Case args(0)
            Case Else
                Dim test = Assembly.GetExecutingAssembly.GetType("Tarot2.Tests." & args(0))
                test.GetMethod(args(1)).Invoke(Activator.CreateInstance(test), Nothing)
                Console.WriteLine("passed")
        End Select
    End Sub

End Module
