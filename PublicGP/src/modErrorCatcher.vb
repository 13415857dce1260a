''' <summary>
''' Appends error records to ErrorLog.txt in the application's startup folder. ErrorLogger writes
''' one line built from a VB ErrObject, and ExLogger adds a second line with the exception's source,
''' message and stack trace. Both run under On Error Resume Next, so a failed write is silently
''' skipped, and both clear Err before returning.
''' </summary>
Module modErrorCatcher
    Public Sub ErrorLogger(ByVal sSubName As String, ByVal oError As ErrObject)
        On Error Resume Next
        Dim d As String = Application.StartupPath & "\ErrorLog.txt"
        Dim fil As System.IO.StreamWriter = System.IO.File.AppendText(d)
        fil.WriteLine(Date.Now & ": " & sSubName & ", " & oError.Source & ", " & oError.Number & ": " & oError.Description & vbCrLf)
        fil.Flush()
        fil.Close()
        Err.Clear()
    End Sub
    Public Sub ExLogger(ByVal sSubName As String, ByVal oError As ErrObject, ByVal oEx As Exception)
        On Error Resume Next
        Dim d As String = Application.StartupPath & "\ErrorLog.txt"
        Dim fil As System.IO.StreamWriter = System.IO.File.AppendText(d)
        fil.WriteLine(Date.Now & ": " & sSubName & ", " & oError.Source & ", " & oError.Number & ": " & oError.Description)
        fil.WriteLine("///" & oEx.Source & "///" & oEx.Message & "///" & oEx.StackTrace & vbCrLf)
        fil.Flush()
        fil.Close()
        Err.Clear()
    End Sub
End Module
