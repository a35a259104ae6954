' Stand-in for the maker's updater, a separate program that can't be had here. The reader bundles
' it as the resource "upgrade", writes it to the temp folder and starts it with one argument,
' "<reader exe path>;<upgrade url>;<1|0>". This stand-in only writes that argument to a log file
' beside itself (same name, .log) and to standard output, and exits.
Module Program

    Sub Main(ByVal args As String())
        Dim argument As String = String.Join(" ", args)
        Dim ownPath As String = Reflection.Assembly.GetExecutingAssembly().Location
        File.AppendAllText(Path.ChangeExtension(ownPath, ".log"), argument & Environment.NewLine)
        Console.WriteLine(argument)
    End Sub

End Module
