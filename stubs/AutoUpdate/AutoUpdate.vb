' Stand-in for the program's updater, which the update server hands out and which can't be had
' here: it installs nothing. It adds one line, the time and its arguments, to AutoUpdate.log beside
' itself, and exits.
Imports System.IO
Imports System.Reflection

Public Module AutoUpdate

    Public Sub Main(ByVal args As String())
        ' The program starts it by a path joined with a backslash, which Mono keeps in Location.
        Dim folder As String = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c))
        File.AppendAllText(Path.Combine(folder, "AutoUpdate.log"), DateTime.Now.ToString("s") & " AutoUpdate " & String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
