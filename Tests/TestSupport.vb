Imports System.IO
Imports MySql.Data.MySqlClient
Imports PublicGP

' The tests share one database, one registry and the screen, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The seeded MySQL database of the README, and the values a log-in stores.
''' </summary>
Friend Module Db
    ''' <summary>
    ''' The repository's root: the tests run from Tests/bin/Debug/net48.
    ''' </summary>
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    ''' <summary>
    ''' The web server stand-in serves the icons and files of weburl and the update server, whose
    ''' host names /etc/hosts points at this machine. It is left running when one already listens.
    ''' </summary>
    Private ReadOnly WebSite As Boolean = StartWebServer()

    Private Function StartWebServer() As Boolean
        Try
            WebServer.Start(Path.Combine(Root, "stubs", "WebServer", "www"), "http://+:80/")
            Return True
        Catch ex As Net.HttpListenerException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads PublicGP/db/seed.sql again, so each test starts from the same rows.
    ''' </summary>
    Public Sub Seed()
        Using c As New MySqlConnection(modServerMySQL.conn)
            c.Open()
            Dim script As New MySqlScript(c, File.ReadAllText(Path.Combine(Root, "PublicGP", "db", "seed.sql")))
            script.Execute()
        End Using
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Using c As New MySqlConnection(modServerMySQL.conn)
            c.Open()
            Return New MySqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Stores what a good log-in stores, as the log-in form's SaveUserInfo does. No seeded user
    ''' passes the licence check, so the main window is opened behind the log-in this way.
    ''' </summary>
    Public Sub SignIn(ByVal id As Integer, ByVal user As String, ByVal pass As String, ByVal account As clsSettings.eAccountType)
        With New clsSettings
            .ID = id
            .UserName = user
            .Password = pass
            .AccountType = account
        End With
    End Sub

    ''' <summary>
    ''' The seeded admin (ID 1) signed in and the main window loaded, shown on the screen.
    ''' </summary>
    Public Function OpenMainWindow() As PublicGP.PublicGP
        SignIn(1, "admin", "admin123", clsSettings.eAccountType.Admin)
        Dim frm As New PublicGP.PublicGP
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function
End Module

Friend Module Ui
    ''' <summary>
    ''' Runs the message loop (timers, Invoke) until done holds or the time is up, and says
    ''' whether done holds.
    ''' </summary>
    Public Function Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim until = Date.Now.AddMilliseconds(ms)
        While Not done() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function
End Module

''' <summary>
''' Answers, in order, the message boxes, input boxes and file dialogs that an action shows, and
''' keeps the text of each. A message box takes the next DialogResult given (OK when none is
''' left), an input box the next String and a file dialog the next file name (Nothing cancels
''' either). A print dialog is answered with OK; a print preview is closed.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly m_Answers As Queue(Of Object)
    Private WithEvents m_Timer As New Timer With {.Interval = 20}
    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(ParamArray answers As Object())
        m_Answers = New Queue(Of Object)(answers)
        m_Timer.Start()
    End Sub

    Private Function NextAnswer() As Object
        Return If(m_Answers.Count > 0, m_Answers.Dequeue(), Nothing)
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not frm.Modal OrElse Not frm.Visible Then Continue For
            If TypeOf frm Is PrintPreviewDialog Then frm.Close() : Continue For
            Dim text = frm.GetType.GetField("msgbox_text", Hidden)
            Dim owner = frm.GetType.GetField("owner", Hidden)?.GetValue(frm)
            If TypeOf owner Is PrintDialog Then
                CType(frm.AcceptButton, Button).PerformClick()
            ElseIf TypeOf owner Is FileDialog Then
                Dim dlg = CType(owner, FileDialog)
                Texts.Add(dlg.Title)
                Dim file = CStr(NextAnswer())
                If file Is Nothing Then
                    CType(GetType(FileDialog).GetField("cancelButton", Hidden).GetValue(dlg), Button).PerformClick()
                Else
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dlg), ComboBox).Text = file
                    CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dlg), Button).PerformClick()
                End If
            ElseIf text IsNot Nothing Then
                Texts.Add(CStr(text.GetValue(frm)))
                Dim result = NextAnswer()
                frm.DialogResult = If(result Is Nothing, DialogResult.OK, CType(result, DialogResult))
            Else
                Dim box = frm.Controls.OfType(Of TextBox).FirstOrDefault
                If box Is Nothing Then Continue For
                Texts.Add(frm.Controls.OfType(Of Label).First.Text)
                Dim reply = CStr(NextAnswer())
                If reply Is Nothing Then
                    frm.DialogResult = DialogResult.Cancel
                Else
                    box.Text = reply
                    frm.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
