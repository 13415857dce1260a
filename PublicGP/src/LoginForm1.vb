Imports System
Imports System.Data
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Public Class LoginForm1
    ''' <summary>
    ''' Each LoginStatus value is stored as the StatusID of a GPSsigning row, so renumbering these
    ''' members changes the meaning of rows already logged.
    ''' </summary>
    Public Enum LoginStatus As Short
        Unknown = 1
        LoginOK = 2
        UserNotActive = 3
        UserDontExist = 4
        _Error = 5
        LogoutOK = 6
        LicenseExpired = 7
    End Enum
    ''' <summary>
    ''' The Load handler reads this to prefill the fields, and SaveUserInfo writes to it after a
    ''' successful login.
    ''' </summary>
    Dim PGPsettings As New clsSettings
    ''' <summary>
    ''' Finds the user by name and encrypted password, then picks one LoginStatus. It records the
    ''' attempt in GPSsigning and opens the main form only on LoginOK.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Me.Cursor = Cursors.WaitCursor
        Dim usr_Account As clsSettings.eAccountType
        Dim dbCon As MySqlConnection
        Dim cmd As MySqlCommand
        Dim dr As MySqlDataReader
        ' This stays 0 when no row matches or the lookup throws, so those signing rows record
        ' UserID 0.
        Dim usr_ID As Integer
        Dim ls As LoginStatus = LoginStatus.Unknown
        ' Built with empty arguments only to encrypt the typed password. The per-user Licensing
        ' made later decrypts the license.
        Dim objLic As New Licensing("", "")

        dbCon = New MySqlConnection(modServerMySQL.conn)
        cmd = New MySqlCommand("SELECT Active,ID,AccountID,License FROM GPSusers WHERE UserName=@UserName AND Password=@Password", dbCon)
        cmd.Parameters.AddWithValue("@UserName", txtUserName.Text)
        ' A row matches only if Encrypt produces exactly the stored Password text for the typed
        ' value.
        cmd.Parameters.AddWithValue("@Password", objLic.Encrypt(txtPassword.Text))
        Try
            dbCon.Open()
            dr = cmd.ExecuteReader

            If dr.HasRows Then
                Dim objNewLic As Licensing
                dr.Read()
                usr_ID = dr.GetValue(1)
                usr_Account = dr.GetValue(2)
                ' The Active column is converted implicitly to Boolean, so any nonzero value
                ' counts as active.
                If dr.GetValue(0) Then
                    'user is active
                    objNewLic = New Licensing(dr.GetValue(1), dr.GetValue(2))

                    ' The License column is decrypted with the user's ID and AccountID and parsed
                    ' as a date. A date yesterday gives LicenseExpired, and tomorrow gives
                    ' LoginOK. If the text does not parse as a date, the Catch block sets _Error.
                    If CDate(objNewLic.Decrypt(dr.GetValue(3))).ToOADate > Date.Now.ToOADate Then
                        ls = LoginStatus.LoginOK
                    Else
                        MsgBox("License expired!", MsgBoxStyle.Critical, "Public GP Login")
                        ls = LoginStatus.LicenseExpired
                    End If
                    objNewLic = Nothing
                Else
                    MsgBox("User not active!", MsgBoxStyle.Critical, "Public GP Login")
                    ls = LoginStatus.UserNotActive
                End If
            Else
                MsgBox("User don't exists!", MsgBoxStyle.Critical, "Public GP Login")
                ls = LoginStatus.UserDontExist
            End If
            cmd.Dispose()
            dr.Close()

        Catch ex As Exception
            MsgBox("Login error", MsgBoxStyle.Critical, "Public GP Login")
            ls = LoginStatus._Error

        Finally
            dbCon.Close()

        End Try
        objLic = Nothing
        Try
            ' Every outcome is logged, including failures. The time is UTC in MySQL datetime form,
            ' ls goes in as its number, and the address is always the literal 127.0.0.1. Any error
            ' here is swallowed, so logging cannot stop a login.
            Dim strQ As String = "INSERT INTO GPSsigning (DateAndTime,UserID,IPaddress,StatusID) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & usr_ID & ",'127.0.0.1'," & ls & ")"
            cmd = New MySqlCommand(strQ, dbCon)
            Try
                dbCon.Open()
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            Catch ex As Exception
            Finally
                dbCon.Close()
            End Try

        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default

        ' Any other status leaves this form open, after its message box, for another try.
        If ls = LoginStatus.LoginOK Then
            ' The typed password is saved as entered, not encrypted, so LoadUserInfo can refill
            ' the field next time.
            SaveUserInfo(usr_ID, txtUserName.Text, txtPassword.Text, usr_Account)
            Me.Hide()
            Dim frm As New PublicGP
            frm.Show()
            Me.Close()
        End If

    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the logged-in identity into PGPsettings, the same object LoadUserInfo reads from.
    ''' </summary>
    Private Sub SaveUserInfo(ByVal userID As Integer, ByVal user As String, ByVal pass As String, ByVal account As clsSettings.eAccountType)
        With PGPsettings
            .ID = userID
            .UserName = user
            .Password = pass
            .AccountType = account
        End With
    End Sub

    Private Sub LoadUserInfo()
        txtUserName.Text = PGPsettings.UserName
        txtPassword.Text = PGPsettings.Password
    End Sub
    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadUserInfo()
    End Sub

    ''' <summary>
    ''' Opens Register without blocking, with chkConnect disabled, so the login form stays usable.
    ''' </summary>
    Private Sub btnNewUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewUser.Click
        Dim dlgData As Register
        dlgData = New Register
        dlgData.chkConnect.Enabled = False
        dlgData.Show()
    End Sub
End Class
