''' <summary>
''' Declares an empty public class that has no members and no behavior.
''' </summary>
Public Class Class1

End Class
