' Manages the signed-in user's GPS contacts in MySQL through one form: their groups, their
' accepted connections with line colours, and connection requests from other users. A single
' MySqlConnection field is shared by every method, and each query opens it in a Try and closes it
' in Finally, because opening an already open connection throws. Load fills the colour names
' first, then the groups, then the contacts for the selected group, then the pending requests.
' Each edit handler runs one statement per checked list item and then reloads the lists, so the
' views are rebuilt from the tables instead of being patched in place. The user's ID and account
' type come from a clsSettings instance and are built into every WHERE clause.
Imports MySql.Data.MySqlClient

Public Class ContactsEditor
    ''' <summary>
    ''' Created in Load and disposed in FormClosing; between those, it is opened and closed around
    ''' each individual statement.
    ''' </summary>
    Dim connMySQL As MySqlConnection
    ''' <summary>
    ''' Supplies ID, the current user's key in GPSusers, and AccountType, which decides the extra
    ''' admin-only inserts and deletes below.
    ''' </summary>
    Dim PGPsettings As New clsSettings

    Private Sub ContactsEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are skipped so the form still closes even when Dispose fails, for example when
        ' connMySQL was never assigned because Load failed first.
        On Error Resume Next
        connMySQL.Dispose() : connMySQL = Nothing
        PGPsettings = Nothing
    End Sub

    Private Sub ContactsEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only built here, not opened; each loader opens and closes it itself.
        connMySQL = New MySqlConnection(modServerMySQL.conn)

        LoadLineColors()

        ' LoadGroups must come before LoadConnections. It sets cboGroups.SelectedIndex to 0, and
        ' LoadConnections picks its query from that index.
        LoadGroups()
        LoadConnections(cboGroups.Text)
        LoadConnectionRequests()

    End Sub

    ''' <summary>
    ''' Fills both group combos from GPSgroups for the current user. cboGroups gets an extra "Full
    ''' list" entry at index 0 and cboGroupEdit does not, so group n in cboGroups is at index n-1 in
    ''' cboGroupEdit.
    ''' </summary>
    Private Sub LoadGroups()
        Dim cmdMySQL As New MySqlCommand("SELECT Name,ID FROM GPSgroups WHERE UserID=" & PGPsettings.ID, connMySQL)
        Dim dr As MySqlDataReader
        Dim item As MyComboItem
        Try
            connMySQL.Open()
            dr = cmdMySQL.ExecuteReader()
            cboGroups.Items.Clear()
            cboGroups.Items.Add("Full list")
            cboGroupEdit.Items.Clear()
            If dr.HasRows Then
                While dr.Read
                    ' Column 1 (ID) and column 0 (Name) are passed in that order. The same item
                    ' object is added to both combos, so its ID can be read back from either one.
                    item = New MyComboItem(dr.GetValue(1), dr.GetValue(0).ToString)
                    cboGroups.Items.Add(item)
                    cboGroupEdit.Items.Add(item)
                End While
            End If
            cmdMySQL.Dispose()
            dr.Close()

            ' Changing the index raises cboGroups_SelectedIndexChanged, which reloads the contact
            ' list. Every caller of LoadGroups therefore lands back on Full list.
            cboGroups.SelectedIndex = 0
        Catch ex As Exception
        Finally
            ' On any error the combos are left as far as they were filled, and the exception is
            ' dropped after the connection is closed.
            connMySQL.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Lists accepted connections (StatusID 1, both rows Active) that the current user owns. At
    ''' index 0 all of them are listed; otherwise only those whose GroupID points to a group of this
    ''' user whose Name equals groupName.
    ''' </summary>
    Private Sub LoadConnections(ByVal groupName As String)
        Dim sqlQuery As String
        If cboGroups.SelectedIndex = 0 Then
            sqlQuery = "SELECT GPSusers.ID, GPSusers.DisplayName, GPSconnections.LineColor FROM GPSconnections INNER JOIN GPSusers ON GPSconnections.ConnectionID = GPSusers.ID WHERE (GPSconnections.UserID = " & PGPsettings.ID & ") AND (GPSconnections.StatusID = 1) AND (GPSconnections.Active = 1) AND (GPSusers.Active = 1)"
        Else
            ' Groups are matched by name, not ID, so two groups of one user with the same name
            ' would show their members together.
            sqlQuery = "SELECT GPSusers.ID, GPSusers.DisplayName, GPSconnections.LineColor FROM GPSgroups INNER JOIN GPSconnections ON GPSgroups.UserID = GPSconnections.UserID AND GPSgroups.ID = GPSconnections.GroupID INNER JOIN GPSusers ON GPSconnections.ConnectionID = GPSusers.ID WHERE (GPSconnections.UserID = " & PGPsettings.ID & ") AND (GPSgroups.UserID = " & PGPsettings.ID & ") AND (GPSconnections.StatusID = 1) AND (GPSgroups.Name = @groupName) AND (GPSconnections.Active = 1) AND (GPSusers.Active = 1)"
        End If

        Dim cmdMySQL As New MySqlCommand(sqlQuery, connMySQL)
        cmdMySQL.Parameters.AddWithValue("@groupName", groupName)
        Dim dr As MySqlDataReader
        Dim lvw As ListViewItem
        Try
            connMySQL.Open()
            dr = cmdMySQL.ExecuteReader()
            lvwContacts.Items.Clear()
            If dr.HasRows Then
                While dr.Read
                    lvw = New ListViewItem
                    lvw.UseItemStyleForSubItems = False
                    lvw.Text = dr.GetValue(1).ToString
                    ' Tag keeps the contact's GPSusers.ID. The group, colour and delete handlers
                    ' put it into their WHERE clauses.
                    lvw.Tag = dr.GetValue(0)
                    ' The stored LineColor name is both the text and its fore colour on white, so
                    ' a row with "Red" shows the word Red in red. The names come from
                    ' LoadLineColors, so Color.FromName resolves them.
                    lvw.SubItems.Add(dr.GetValue(2).ToString, Color.FromName(dr.GetValue(2).ToString), Color.White, lvwContacts.Font)
                    lvwContacts.Items.Add(lvw)
                End While
            End If
            cmdMySQL.Dispose()
            dr.Close()
        Catch ex As Exception
        Finally
            connMySQL.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Lists rows where another user (UserID) has asked for the current user (ConnectionID) and the
    ''' row is still inactive. The RIGHT OUTER JOIN keeps a request even if its requester has no
    ''' GPSusers row, and the name column is then blank.
    ''' </summary>
    Private Sub LoadConnectionRequests()
        Dim cmdMySQL As New MySqlCommand("SELECT GPSusers.UserName, GPSconnections.UserID ,GPSconnections.DateAndTime FROM GPSusers RIGHT OUTER JOIN GPSconnections ON GPSusers.ID = GPSconnections.UserID WHERE (GPSconnections.ConnectionID = " & PGPsettings.ID & ") AND (GPSconnections.Active = 0)", connMySQL)
        Dim dr As MySqlDataReader
        Dim lvw As ListViewItem
        Try
            connMySQL.Open()
            dr = cmdMySQL.ExecuteReader()
            lvwRequests.Items.Clear()
            If dr.HasRows Then
                While dr.Read
                    lvw = New ListViewItem
                    ' The request time is the first column, Tag holds the requester's ID for
                    ' approve and reject, and the requester's UserName is the second column.
                    lvw.Text = dr.GetValue(2).ToString
                    lvw.Tag = dr.GetValue(1)
                    lvw.SubItems.Add(dr.GetValue(0).ToString)
                    lvwRequests.Items.Add(lvw)
                End While
            End If
            cmdMySQL.Dispose()
            dr.Close()
        Catch ex As Exception
        Finally
            connMySQL.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboLineColor with the names of the public static properties declared on
    ''' System.Drawing.Color (Red, Blue and so on). These are the names Color.FromName turns back
    ''' into colours when contacts are drawn.
    ''' </summary>
    Private Sub LoadLineColors()
        Dim MyColors As Type = GetType(System.Drawing.Color)
        Dim ColorProperty As System.Reflection.PropertyInfo

        For Each ColorProperty In MyColors.GetProperties(Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly Or Reflection.BindingFlags.Public)
            cboLineColor.Items.Add(ColorProperty.Name)
        Next
    End Sub

    ''' <summary>
    ''' This also runs when LoadGroups resets the index to 0, not only when the user picks a group.
    ''' </summary>
    Private Sub cboGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroups.SelectedIndexChanged
        LoadConnections(cboGroups.Text)
    End Sub

    ''' <summary>
    ''' Moves every checked contact into the group chosen in cboGroupEdit by rewriting GroupID on
    ''' the user's own connection row.
    ''' </summary>
    Private Sub btnGroupAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupAdd.Click
        If cboGroups.Text.Length = 0 Then Exit Sub
        If cboGroupEdit.Text.Length = 0 Then Exit Sub
        If lvwContacts.CheckedItems.Count = 0 Then Exit Sub

        ' Only Yes continues; No and Cancel leave everything unchanged, as in the other confirm
        ' prompts in this form.
        Select Case MsgBox("Add all selected contacts into group: " & cboGroupEdit.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Contact add into group")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwContacts.CheckedItems
                    ' GroupID comes from the selected MyComboItem's ID, not from the text, so it
                    ' is the key loaded by LoadGroups.
                    Dim cmdMySQL As New MySqlCommand("UPDATE GPSconnections SET GroupID = " & CType(cboGroupEdit.SelectedItem, MyComboItem).ID & " WHERE (UserID = " & PGPsettings.ID & " AND ConnectionID = " & lvw.Tag & ")", connMySQL)
                    Try
                        connMySQL.Open()
                        cmdMySQL.ExecuteNonQuery()
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Contact add into group")
                    Finally
                        connMySQL.Close()
                    End Try
                    ' Each contact is unchecked after its update, whether or not the update
                    ' failed.
                    lvw.Checked = False
                Next
                LoadGroups()
                LoadConnections(cboGroups.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Index 0 is Full list, which has no group to remove contacts from, so the handler needs a
    ''' real group selected.
    ''' </summary>
    Private Sub btnGroupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupDelete.Click
        If cboGroups.SelectedIndex = 0 Then Exit Sub
        If lvwContacts.CheckedItems.Count = 0 Then Exit Sub

        Select Case MsgBox("Remove all selected contacts from group: " & cboGroups.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Contact remove from group")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwContacts.CheckedItems
                    ' Writing GroupID 0 takes the contact out of its group. Only rows the user
                    ' owns are changed, and the current group is not checked, because the list
                    ' already shows only that group's members.
                    Dim cmdMySQL As New MySqlCommand("UPDATE GPSconnections SET GroupID = 0 WHERE (UserID = " & PGPsettings.ID & " AND ConnectionID = " & lvw.Tag & ")", connMySQL)
                    Try
                        connMySQL.Open()
                        cmdMySQL.ExecuteNonQuery()
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Contact remove from group")
                    Finally
                        connMySQL.Close()
                    End Try
                    lvw.Checked = False
                Next
                LoadGroups()
                LoadConnections(cboGroups.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the chosen colour name as text in LineColor for each checked contact. LoadConnections
    ''' later turns it back into a colour with Color.FromName.
    ''' </summary>
    Private Sub btnContactLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactLineColor.Click
        If cboLineColor.Text.Length = 0 Then Exit Sub
        If lvwContacts.CheckedItems.Count = 0 Then Exit Sub
        Select Case MsgBox("Change all selected contacts line color to: " & cboLineColor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Change line color")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwContacts.CheckedItems
                    ' The colour name comes from the DropDownList, so it is one of the names added
                    ' by LoadLineColors.
                    Dim cmdMySQL As New MySqlCommand("UPDATE GPSconnections SET LineColor = " & "'" & cboLineColor.Text & "'" & " WHERE (UserID = " & PGPsettings.ID & " AND ConnectionID = " & lvw.Tag & ")", connMySQL)
                    ' Failures are dropped here without a message, unlike the two group handlers.
                    Try
                        connMySQL.Open()
                        cmdMySQL.ExecuteNonQuery()
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                    Finally
                        connMySQL.Close()
                    End Try
                    lvw.Checked = False
                Next
                LoadGroups()
                LoadConnections(cboGroups.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Adds a contact by user name in two lookups and then one insert whose form depends on who is
    ''' adding whom.
    ''' </summary>
    Private Sub btnContactAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactAdd.Click

        If txtContactUserName.Text.Length = 0 Then Exit Sub

        Dim userID As Short
        Dim accountType As Short
        Dim connectionCount As Short

        Try
            connMySQL.Open()
            ' The user name is passed as a parameter. Only active users are found, and if the name
            ' matches several rows, only the first row read is used.
            Dim cmdMySQL As New MySqlCommand("SELECT ID,AccountID FROM GPSusers WHERE UserName=@userName AND Active=1", connMySQL)
            cmdMySQL.Parameters.AddWithValue("@userName", txtContactUserName.Text)
            Dim dr As MySqlDataReader = cmdMySQL.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                userID = dr.GetValue(0)
                accountType = dr.GetValue(1)
            Else
                MsgBox("Contact don't exist.", MsgBoxStyle.Exclamation, "Add new contact")
            End If
            cmdMySQL.Dispose()
        Catch ex As Exception
            ' On a lookup error the handler stops; the Finally block still closes the connection
            ' first.
            Exit Sub
        Finally
            connMySQL.Close()
        End Try

        ' userID keeps its default of 0 when no user matched, so this skips everything after a
        ' "don't exist" message.
        If userID > 0 Then

            Try
                connMySQL.Open()
                ' Counts the existing rows from the current user to the found user. Only a count
                ' of 0 goes on, so a second add for the same person inserts nothing and just
                ' clears the textbox.
                Dim cmdMySQL As New MySqlCommand("SELECT COUNT(ID) FROM GPSconnections WHERE UserID=" & PGPsettings.ID & " AND ConnectionID=" & userID, connMySQL)
                connectionCount = cmdMySQL.ExecuteScalar()
                cmdMySQL.Dispose()
            Catch ex As Exception
                Exit Sub
            Finally
                connMySQL.Close()
            End Try

            If connectionCount = 0 Then
                ' Adding yourself inserts an active row at once, reloads both lists, and returns
                ' early.
                If userID = PGPsettings.ID Then
                    Try
                        ' The time is written in UTC as a MySQL datetime literal; every insert in
                        ' this form uses the same format.
                        Dim cmdMySQL As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID,Active) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & PGPsettings.ID & "," & userID & ",1)", connMySQL)
                        connMySQL.Open()
                        cmdMySQL.ExecuteNonQuery()
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                    Finally
                        connMySQL.Close()
                    End Try
                    txtContactUserName.Text = ""
                    LoadGroups()
                    LoadConnections(cboGroups.Text)
                    Exit Sub
                Else
                    ' Admins get different handling by the target's AccountID; a value matching
                    ' neither enum case inserts nothing.
                    If PGPsettings.AccountType = clsSettings.eAccountType.Admin Then
                        Select Case accountType
                            Case clsSettings.eAccountType.Admin
                                'ADMIN (ADMIN)
                                Try
                                    ' Active is left out here, unlike the admin-to-user case, so
                                    ' the new row takes the column's default value.
                                    Dim cmdMySQL As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & PGPsettings.ID & "," & userID & ")", connMySQL)
                                    connMySQL.Open()
                                    cmdMySQL.ExecuteNonQuery()
                                    cmdMySQL.Dispose()
                                Catch ex As Exception
                                Finally
                                    connMySQL.Close()
                                End Try
                            Case clsSettings.eAccountType.User
                                'ADMIN (USER)
                                Try
                                    ' An admin adding a normal user writes the row as active
                                    ' straight away, and the contact list is reloaded.
                                    Dim cmdMySQL As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID,Active) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & PGPsettings.ID & "," & userID & ",1)", connMySQL)
                                    connMySQL.Open()
                                    cmdMySQL.ExecuteNonQuery()
                                    cmdMySQL.Dispose()
                                Catch ex As Exception
                                Finally
                                    connMySQL.Close()
                                End Try
                                LoadGroups()
                                LoadConnections(cboGroups.Text)
                        End Select
                    Else
                        'USER ACCESS
                        Try
                            ' A normal user's insert also leaves Active to the default, and the
                            ' lists are not reloaded afterwards.
                            Dim cmdMySQL As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & PGPsettings.ID & "," & userID & ")", connMySQL)
                            connMySQL.Open()
                            cmdMySQL.ExecuteNonQuery()
                            cmdMySQL.Dispose()
                        Catch ex As Exception
                        Finally
                            connMySQL.Close()
                        End Try
                    End If
                End If
            End If
            ' Reached by every non-self path, including when a connection already existed.
            txtContactUserName.Text = ""
        End If
    End Sub

    Private Sub btnContactDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactDelete.Click
        'remove directly from connection list or remove connected user
        If lvwContacts.CheckedItems.Count = 0 Then Exit Sub
        ' Uses the Critical icon because the rows are deleted, not just deactivated.
        Select Case MsgBox("Delete all selected contacts permanently?", MsgBoxStyle.Critical + MsgBoxStyle.YesNoCancel, "Delete contacts")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwContacts.CheckedItems
                    ' A Tag equal to the user's own ID marks the self entry.
                    If PGPsettings.ID = lvw.Tag Then
                        'delete itself
                        Dim cmdMySQL As New MySqlCommand("DELETE FROM GPSconnections WHERE (ConnectionID = " & PGPsettings.ID & " AND UserID = " & lvw.Tag & ")", connMySQL)
                        Try
                            connMySQL.Open()
                            cmdMySQL.ExecuteNonQuery()
                            cmdMySQL.Dispose()
                        Catch ex As Exception
                        Finally
                            connMySQL.Close()
                        End Try
                        Continue For
                    Else
                        'delete other user in connection list
                        If PGPsettings.AccountType = clsSettings.eAccountType.Admin Then
                            Dim cmdMySQL As New MySqlCommand("DELETE FROM GPSconnections WHERE (ConnectionID = " & PGPsettings.ID & " AND UserID = " & lvw.Tag & ")", connMySQL)
                            Try
                                connMySQL.Open()
                                cmdMySQL.ExecuteNonQuery()
                                cmdMySQL.Dispose()
                            Catch ex As Exception
                            Finally
                                connMySQL.Close()
                            End Try
                        End If
                    End If
                    Dim cmdMySQL1 As New MySqlCommand("DELETE FROM GPSconnections WHERE (UserID = " & PGPsettings.ID & " AND ConnectionID = " & lvw.Tag & ")", connMySQL)
                    Try
                        connMySQL.Open()
                        cmdMySQL1.ExecuteNonQuery()
                        cmdMySQL1.Dispose()
                    Catch ex As Exception
                    Finally
                        connMySQL.Close()
                    End Try
                    lvw.Checked = False
                Next
                LoadGroups()
                LoadConnections(cboGroups.Text)
        End Select
    End Sub

    ''' <summary>
    ''' Accepts each checked request by activating the requester's row that points to the current
    ''' user.
    ''' </summary>
    Private Sub btnContactApprove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactApprove.Click
        'activate connection
        If lvwRequests.CheckedItems.Count = 0 Then Exit Sub
        Select Case MsgBox("Confirm all selected contacts as connection?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Connection confirmation")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwRequests.CheckedItems
                    Dim cmdMySQL As New MySqlCommand("UPDATE GPSconnections SET Active = 1 WHERE (UserID = " & lvw.Tag & " AND ConnectionID = " & PGPsettings.ID & ")", connMySQL)
                    Dim successfulQuery As Boolean = False
                    Try
                        connMySQL.Open()
                        ' successfulQuery is True only when a row actually changed, so the admin
                        ' insert below runs only for a request that existed.
                        If cmdMySQL.ExecuteNonQuery > 0 Then
                            successfulQuery = True
                        End If
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                    Finally
                        connMySQL.Close()
                    End Try
                    If successfulQuery = True AndAlso PGPsettings.AccountType = clsSettings.eAccountType.Admin Then
                        'ADMIN
                        Try
                            ' For admins, a matching active row from the current user to the
                            ' requester is also added, so the connection exists in both
                            ' directions.
                            Dim cmdMySQL1 As New MySqlCommand("INSERT INTO GPSconnections (DateAndTime,UserID,ConnectionID,Active) VALUES ('" & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & "'," & PGPsettings.ID & "," & lvw.Tag & ",1)", connMySQL)
                            connMySQL.Open()
                            cmdMySQL1.ExecuteNonQuery()
                            cmdMySQL1.Dispose()
                        Catch ex As Exception
                        Finally
                            connMySQL.Close()
                        End Try
                    End If
                    ' Reloading after each approval removes the approved row from the requests
                    ' list, since it is no longer Active 0.
                    LoadConnectionRequests()
                Next
        End Select
    End Sub

    Private Sub btnContactReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContactReject.Click
        'deactivate connection
        If lvwRequests.CheckedItems.Count = 0 Then Exit Sub
        Select Case MsgBox("Reject all selected contacts as connection?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Connection reject")
            Case MsgBoxResult.Yes
                Dim lvw As ListViewItem
                For Each lvw In lvwRequests.CheckedItems
                    ' A rejection deletes the request row outright instead of marking it, so the
                    ' requester can send a new request later.
                    Dim cmdMySQL As New MySqlCommand("DELETE FROM GPSconnections WHERE (UserID = " & lvw.Tag & " AND ConnectionID = " & PGPsettings.ID & ")", connMySQL)
                    Try
                        connMySQL.Open()
                        cmdMySQL.ExecuteNonQuery()
                        cmdMySQL.Dispose()
                    Catch ex As Exception
                    Finally
                        connMySQL.Close()
                    End Try
                Next
                ' Unlike approve, the requests list is reloaded only once, after the whole loop.
                LoadConnectionRequests()
        End Select
    End Sub
End Class
