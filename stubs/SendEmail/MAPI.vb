' Stand-in for the mail client interface (MAPI) that PublicGP hands a message to: there is no mail
' client here, so the message is written as a text file to the outbox folder
' <ApplicationData>/SendEmail/Outbox (~/.config/SendEmail/Outbox under Mono) and the call returns.
Imports System.IO

Namespace SendEmail

    Public Class MAPI
        Private ReadOnly m_Recipients As New List(Of String)
        Private ReadOnly m_Attachments As New List(Of String)

        Private Shared ReadOnly Property OutboxFolder() As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SendEmail", "Outbox")
            End Get
        End Property

        Public Function AddRecipientTo(ByVal email As String) As Boolean
            m_Recipients.Add(email)
            Return True
        End Function

        ''' <summary>
        ''' The file must exist, as a mail client would need it to attach it.
        ''' </summary>
        Public Function AddAttachment(ByVal fileName As String) As Boolean
            If Not File.Exists(fileName) Then Throw New FileNotFoundException("Attachment not found.", fileName)
            m_Attachments.Add(Path.GetFullPath(fileName))
            Return True
        End Function

        ''' <summary>
        ''' Writes the message to a new file in the outbox and returns its path.
        ''' </summary>
        Public Function SendMailPopup(ByVal subject As String, ByVal body As String) As String
            Directory.CreateDirectory(OutboxFolder)
            Dim file As String = Path.Combine(OutboxFolder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fffffff") & ".txt")
            Using sw As New StreamWriter(file)
                sw.WriteLine("To: " & String.Join("; ", m_Recipients))
                sw.WriteLine("Subject: " & subject)
                For Each attachment As String In m_Attachments
                    sw.WriteLine("Attachment: " & attachment)
                Next
                sw.WriteLine()
                sw.WriteLine(body)
            End Using
            Return file
        End Function
    End Class

End Namespace
