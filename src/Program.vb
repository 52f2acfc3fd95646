''' <summary>
''' The program's only start: runs the application class with the command line.
''' </summary>
Public Module Program
    Public Sub Main(ByVal args As String())
        Call New BotApplication().Run(args)
    End Sub
End Module
