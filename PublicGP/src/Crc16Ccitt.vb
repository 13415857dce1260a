Public Class Crc16Ccitt

    ''' <summary>
    ''' The poly-nomial to use.
    ''' </summary>
    Private Const poly As UShort = 4129

    ''' <summary>
    ''' The (pre-computed) lookup table.
    ''' </summary>
    Private table As UShort() = New UShort(255) {}

    ''' <summary>
    ''' The initial value of the CRC.
    ''' </summary>
    Private initialValue As UShort = 0

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Crc16Ccitt"/> class.
    ''' </summary>
    Public Sub New()
        initialValue = &HFFFF

        Dim i As Integer = 0

        While i < table.Length
            Dim temp = CUShort(0)
            Dim a = CUShort(i << 8)

            For j As Integer = 0 To 7
                If ((temp Xor a) And &H8000) <> 0 Then
                    temp = (temp << 1) Xor poly
                Else
                    temp <<= 1
                End If

                a <<= 1
            Next

            table(i) = temp
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' Computes the CRC16 checksum for the byte array data.
    ''' </summary>
    ''' <param name="bytes">The byte array to compute the checksum for.</param>
    ''' <returns>The computed CRC value.</returns>
    Public Function ComputeChecksum(ByVal bytes As Byte()) As UShort
        Dim crc = initialValue
        Dim i As Integer = 0

        While i < bytes.Length
            crc = (crc << 8) Xor table(((crc >> 8) Xor CUShort(&HFF And bytes(i))))
            i += 1
        End While

        Return crc
    End Function

    ''' <summary>
    ''' Computes the CRC16 checksum as a byte array.
    ''' </summary>
    ''' <param name="bytes">The byte array to compute the checksum for.</param>
    ''' <returns>The computed CRC value.</returns>
    Public Function ComputeChecksumBytes(ByVal bytes As Byte()) As Byte()
        Dim crc = ComputeChecksum(bytes)

        Dim result As Byte() = New Byte(1) {}
        result(0) = CByte(crc >> 8)
        result(1) = CByte(crc And 255)

        Return result
    End Function
End Class
