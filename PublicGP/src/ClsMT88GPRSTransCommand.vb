''' <summary>
''' Builds comma-separated command frames for another protocol: "@@", a flag character, the decimal
''' length, ",id,command" with an optional ",data", "*", a two-hex-digit additive checksum and CR
''' LF. One overload returns the frame as bytes and draws its flag from the shared rnd. The other
''' returns hex text with a caller-supplied flag. Both use getCheckSum.
''' </summary>
Friend Class ClsMT88GPRSTransCommand
    Public Shared rnd As New System.Random

    ''' <summary>
    ''' The length counts from the first comma to the end, and the 5 covers "*", two checksum
    ''' characters and CR LF. Id "123" with command "A10" and no data gives ",123,A10", so len is
    ''' 13.
    ''' </summary>
    Public Shared Function getServerToTerminalCommand(ByVal id As String, ByVal command As String, ByVal data() As Byte) As Byte()
        ' Next excludes its upper bound, so the flag byte is 65 to 121.
        Dim startflag As Byte() = New Byte() {rnd.Next(65, 122)}
        Dim delimiter As Byte() = New Byte() {44}
        Dim commandstr As Byte()

        Dim idstr As Byte() = System.Text.Encoding.ASCII.GetBytes(id)
        Dim commandstr1 As Byte() = System.Text.Encoding.ASCII.GetBytes(command)
        If data.Length > 0 Then
            commandstr = bytesAdd(delimiter, bytesAdd(idstr, bytesAdd(delimiter, bytesAdd(commandstr1, bytesAdd(delimiter, data)))))
        Else
            commandstr = bytesAdd(delimiter, bytesAdd(idstr, bytesAdd(delimiter, commandstr1)))
        End If
        Dim len As Integer = commandstr.Length + 5
        Dim lenstr As Byte() = System.Text.Encoding.ASCII.GetBytes(len.ToString)
        Dim str As Byte() = bytesAdd(New Byte() {64, 64}, bytesAdd(startflag, bytesAdd(lenstr, bytesAdd(commandstr, New Byte() {42}))))
        Dim checksum As Byte() = System.Text.Encoding.ASCII.GetBytes(getCheckSum(str))

        Return bytesAdd(str, bytesAdd(checksum, New Byte() {&HD, &HA}))
    End Function


    ''' <summary>
    ''' Fixed bytes become their two hex characters ("2C" per comma, "40", "2A", "0D0A"), while
    ''' strflg, id, command, data, length and checksum stay plain text. len counts characters of
    ''' this text.
    ''' </summary>
    Public Shared Function getServerToTerminalCommand(ByVal strflg As String, ByVal id As String, ByVal command As String, ByVal data As String) As String
        Dim commandstr As String
        If data.Length > 0 Then
            commandstr = (&H2C).ToString("X2") & id & (&H2C).ToString("X2") & command & (&H2C).ToString("X2") & data
        Else
            commandstr = (&H2C).ToString("X2") & id & (&H2C).ToString("X2") & command
        End If
        Dim len As Integer = commandstr.Length + 5
        Dim lenstr As String = len.ToString
        Dim str As String = (&H40).ToString("X2") & (&H40).ToString("X2") & strflg & lenstr & commandstr & (&H2A).ToString("X2")
        Return str & getCheckSum(str) & (&HD).ToString("X2") & (&HA).ToString("X2")
    End Function

    

    ''' <summary>
    ''' Sums the ASCII codes modulo 256 and returns two uppercase hex digits: "AB" gives 65+66=131,
    ''' which is "83".
    ''' </summary>
    Public Shared Function getCheckSum(ByVal str As String) As String
        Dim tmp As Byte() = System.Text.Encoding.ASCII.GetBytes(str)
        Dim i As Integer
        Dim checksum As Byte = 0
        For i = 0 To tmp.Length - 1
            checksum = CByte((CInt(checksum) + tmp(i)) Mod 256)
        Next
        Return checksum.ToString("X2")
    End Function

    Public Shared Function getCheckSum(ByVal b As Byte()) As String
        Dim i As Integer
        Dim checksum As Byte = 0
        For i = 0 To b.Length - 1
            checksum = CByte((CInt(checksum) + b(i)) Mod 256)
        Next
        Return checksum.ToString("X2")
    End Function

    Private Shared Function bytesAdd(ByVal bytes1 As Byte(), ByVal bytes2 As Byte()) As Byte()
        Dim result As Byte() = New Byte(bytes1.Length + bytes2.Length - 1) {}
        Array.Copy(bytes1, result, bytes1.Length)
        Array.Copy(bytes2, 0, result, bytes1.Length, bytes2.Length)
        Return result
    End Function

End Class
