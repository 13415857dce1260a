Imports MySql.Data.MySqlClient

''' <summary>
''' Creates a user in GPSusers, its password kept as the log-in keeps it and with no licence.
''' chkConnect, where enabled and ticked, also adds the new user to the logged-in user's contacts
''' as the contacts editor does.
''' </summary>
Public Class Register
    Dim PGPsettings As New clsSettings

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If txtUserName.Text.Length = 0 OrElse txtPassword.Text.Length = 0 Then
            MsgBox("Type user name and password!", MsgBoxStyle.Exclamation, "Register new user")
            Exit Sub
        End If
        If txtPassword.Text <> txtConfirm.Text Then
            MsgBox("Passwords don't match!", MsgBoxStyle.Exclamation, "Register new user")
            Exit Sub
        End If

        Dim dbCon As New MySqlConnection(modServerMySQL.conn)
        Dim objLic As New Licensing("", "")
        Dim cmd As New MySqlCommand("INSERT INTO GPSusers (UserName,Password,FirstName,LastName,DisplayName,Email,Phone) VALUES (@UserName,@Password,@FirstName,@LastName,@DisplayName,@Email,@Phone)", dbCon)
        cmd.Parameters.AddWithValue("@UserName", txtUserName.Text)
        cmd.Parameters.AddWithValue("@Password", objLic.Encrypt(txtPassword.Text))
        cmd.Parameters.AddWithValue("@FirstName", txtFirstName.Text)
        cmd.Parameters.AddWithValue("@LastName", txtLastName.Text)
        ' The contact lists show the display name, so a blank one takes the user name.
        cmd.Parameters.AddWithValue("@DisplayName", If(txtDisplayName.Text.Length = 0, txtUserName.Text, txtDisplayName.Text))
        cmd.Parameters.AddWithValue("@Email", txtEmail.Text)
        cmd.Parameters.AddWithValue("@Phone", txtPhone.Text)
        Try
            dbCon.Open()
            cmd.ExecuteNonQuery()
            If chkConnect.Enabled AndAlso chkConnect.Checked Then
                ' As the contacts editor adds a user: an admin's new contact is active at once, a
                ' user's waits for the other side's approval.
                Dim cmdConn As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID,Active) VALUES (@DateAndTime,@UserID,@ConnectionID,@Active)", dbCon)
                cmdConn.Parameters.AddWithValue("@DateAndTime", DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss"))
                cmdConn.Parameters.AddWithValue("@UserID", PGPsettings.ID)
                cmdConn.Parameters.AddWithValue("@ConnectionID", cmd.LastInsertedId)
                cmdConn.Parameters.AddWithValue("@Active", If(PGPsettings.AccountType = clsSettings.eAccountType.Admin, 1, 0))
                cmdConn.ExecuteNonQuery()
            End If
            MsgBox("User registered!", MsgBoxStyle.Information, "Register new user")
            Me.Close()
        Catch ex As Exception
            MsgBox("User not registered!" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Register new user")
        Finally
            dbCon.Close()
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
