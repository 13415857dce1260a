''' <summary>
''' Encrypts and decrypts strings with Triple DES, using a key and IV derived through
''' Rfc2898DeriveBytes from the 24-character passphrase that the constructor builds out of a user ID
''' and an account string. Encrypt turns the UTF-16 bytes of the text into Base64 ciphertext.
''' Decrypt undoes the Base64 and repeats the same derivation to get the key and IV back. Both
''' methods must use the same passphrase, salt and order of GetBytes calls, so ciphertext only
''' decrypts on an instance whose passphrase matches.
''' </summary>
Public Class Licensing
    ' строка с ключём для шифрования, 24 символа
    Protected ReadOnly strKey24 As String

    ' метод возвращает зашифрованную строку
    Public Function Encrypt(strPlainText As String) As String
        Dim TDESObj As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
        Dim UnicodeObj As New System.Text.UnicodeEncoding()
        Dim ASCIIObj As New System.Text.ASCIIEncoding()
        Dim plaintextBytes As Byte()

        Dim key As Byte() ' пароль 
        ' The salt has nine bytes (upper bound 8) and is never filled. Decrypt builds it the same
        ' way, which keeps the derivation repeatable for a given strKey24.
        Dim salt As Byte() = New Byte(8) {} ' соль
        Dim rfc As System.Security.Cryptography.Rfc2898DeriveBytes ' для хеширования
        Dim encryptor As System.Security.Cryptography.CryptoStream ' потоки 
        Dim output As New System.IO.MemoryStream()

        plaintextBytes = UnicodeObj.GetBytes(strPlainText)
        ' сгененированный ключ пароля 
        rfc = New System.Security.Cryptography.Rfc2898DeriveBytes(strKey24, salt)
        ' The first 24 bytes of the derived stream become the Triple DES key.
        key = rfc.GetBytes(24) '8*3(DES)

        TDESObj.Key = key
        ' The next 8 bytes come from the same stream. Decrypt asks for the key and then the IV in
        ' the same order; swapping the order in only one method would give a different key and IV.
        TDESObj.IV = rfc.GetBytes(8) '3 DES - requires a 64bit (8 byte) IV

        ' шифруем поток 
        encryptor = New System.Security.Cryptography.CryptoStream(output, TDESObj.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)
        encryptor.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' FlushFinalBlock pads the data and writes the last block into output. Without it, ToArray
        ' would be missing the final block.
        encryptor.FlushFinalBlock()

        Encrypt = Convert.ToBase64String(output.ToArray())
    End Function

    ' метод, производит расшифрацию строки 
    'и возвращает расшифрованную строку
    Public Function Decrypt(strCipherText As String) As String
        Dim TDESObj As New System.Security.Cryptography.TripleDESCryptoServiceProvider()
        Dim UnicodeObj As New System.Text.UnicodeEncoding()
        Dim ASCIIObj As New System.Text.ASCIIEncoding()
        Dim encryptBytes As Byte()

        Dim key As Byte() ' пароль 
        Dim salt As Byte() = New Byte(8) {} ' соль
        Dim rfc As System.Security.Cryptography.Rfc2898DeriveBytes ' для хеширования
        Dim decryptor As System.Security.Cryptography.CryptoStream ' потоки 
        Dim reader As System.IO.StreamReader
        Dim input As System.IO.MemoryStream
        Dim output As New System.IO.MemoryStream()
        Dim writer As System.IO.StreamWriter

        ' Input that is not valid Base64 throws here, before any decryption starts.
        encryptBytes = Convert.FromBase64String(strCipherText)
        input = New System.IO.MemoryStream(encryptBytes)
        ' сгененированный ключ пароля 
        rfc = New System.Security.Cryptography.Rfc2898DeriveBytes(strKey24, salt)
        key = rfc.GetBytes(24)

        TDESObj.Key = key
        TDESObj.IV = rfc.GetBytes(8)

        decryptor = New System.Security.Cryptography.CryptoStream(input, TDESObj.CreateDecryptor(), System.Security.Cryptography.CryptoStreamMode.Read)

        writer = New System.IO.StreamWriter(output)
        reader = New System.IO.StreamReader(decryptor)
        ' октрываем поток, читаем расшифрованную строку 
        writer.Write(reader.ReadToEnd())
        ' Flushing pushes the writer's buffered bytes into output before output.ToArray is read.
        writer.Flush()
        decryptor.Clear()
        TDESObj.Clear()

        Decrypt = UnicodeObj.GetString(output.ToArray())
    End Function

    ' конструктор, <ID> - ID пользователя,<EMAIL> - 
    ' основная почта пользователя , 24 символа ключ
    Public Sub New(Optional ByVal sID As String = "", Optional ByVal sAccount As String = "")
        Dim stmp As String = "KEY24-PLACEHOLDER-000000"
        ' The template is trimmed so the ID and account take its place. With a 5-character ID and
        ' a 10-character account, 5 characters come off the front and 10 off the end, leaving 9;
        ' 5+9+10 gives 24 again. If the two lengths together exceed the template length, Remove
        ' throws.
        stmp = stmp.Remove(0, sID.Length)
        stmp = stmp.Remove((stmp.Length - sAccount.Length), sAccount.Length)
        strKey24 = sID + stmp + sAccount
    End Sub
End Class
