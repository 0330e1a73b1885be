' Stand-in for a web browser, a host program that is not rebuilt here: it shows what it was asked
' to open, on its output and as a line appended to browser.log beside itself.
Imports System.IO

Module Program
    Sub Main(ByVal args As String())
        Dim target As String = String.Join(" ", args)
        Console.WriteLine(target)
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "browser.log"), target & Environment.NewLine)
    End Sub
End Module
