Imports MySql.Data.MySqlClient

Public Class GroupsEditor
    ''' <summary>
    ''' Connection shared by every handler in the form. It is created once in Load, opened and
    ''' closed around each command, and disposed when the form closes, so the handlers only work
    ''' after Load has run.
    ''' </summary>
    Dim connMySQL As MySqlConnection
    Dim PGPsettings As New clsSettings

    Private Sub GroupsEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored here so closing still finishes even if Dispose fails, for example
        ' when connMySQL was never created.
        On Error Resume Next
        connMySQL.Dispose()
        connMySQL = Nothing
        PGPsettings = Nothing

    End Sub

    Private Sub GroupsEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection must exist before LoadGroups runs, because LoadGroups opens it straight
        ' away.
        connMySQL = New MySqlConnection(modServerMySQL.conn)
        LoadGroups()
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from the database. Only the Name column (index 0) is added, so rename
    ''' and delete later find a group by its name together with UserID, not by ID.
    ''' </summary>
    Private Sub LoadGroups()
        Dim sqlQuery As String
        Dim myReader As MySqlDataReader
        Dim cmdMySQL As MySqlCommand

        ' Clearing first stops items from being duplicated when this is called again after an add,
        ' rename or delete.
        lstGroups.Items.Clear()
        sqlQuery = "SELECT Name,ID FROM GPSgroups WHERE UserID=@UserID"
        cmdMySQL = New MySqlCommand(sqlQuery, connMySQL)
        cmdMySQL.Parameters.AddWithValue("@UserID", PGPsettings.ID)

        ' The empty Catch hides any read error and leaves the list empty or partly filled. Finally
        ' always closes the connection, so the next handler's Open does not find it already open.
        Try
            connMySQL.Open()
            myReader = cmdMySQL.ExecuteReader()
            If (myReader.HasRows) Then
                While myReader.Read()
                    lstGroups.Items.Add(myReader.GetValue(0).ToString())
                End While
            End If
            cmdMySQL.Dispose()
            myReader.Close()
        Catch
        Finally
            connMySQL.Close()
        End Try
    End Sub

    Private Sub btnGroupAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupAdd.Click
        Dim sqlQuery As String
        Dim cmdMySQL As MySqlCommand
        Dim NewName As String

        NewName = InputBox("Type NEW group name:", "Add new group")
        ' InputBox returns an empty string when the user presses Cancel, so cancelling and
        ' entering nothing both stop here. A name made only of spaces still gets through.
        If NewName.Length = 0 Then
            Exit Sub
        End If

        sqlQuery = "INSERT INTO GPSgroups (Name,UserID) VALUES (@Name,@UserID)"
        cmdMySQL = New MySqlCommand(sqlQuery, connMySQL)
        cmdMySQL.Parameters.AddWithValue("@Name", NewName)
        cmdMySQL.Parameters.AddWithValue("@UserID", PGPsettings.ID)

        Try
            connMySQL.Open()
            cmdMySQL.ExecuteNonQuery()
            cmdMySQL.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Add new group")
        Finally
            connMySQL.Close()
        End Try
        ' The list is reloaded even when the insert failed, so it always shows what the database
        ' holds.
        LoadGroups()
    End Sub

    Private Sub btnGroupEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupEdit.Click
        Dim sqlQuery As String
        Dim cmdMySQL As MySqlCommand
        Dim NewName As String

        If lstGroups.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        NewName = InputBox("Type NEW group name:", "Change group name")
        If NewName.Length = 0 Then
            Exit Sub
        End If

        ' Rows are matched by name. If the user has two groups both named "A", renaming "A" to "B"
        ' changes both.
        sqlQuery = "UPDATE GPSgroups SET Name=@NewName WHERE (UserID=@UserID AND Name=@OldName)"
        cmdMySQL = New MySqlCommand(sqlQuery, connMySQL)
        cmdMySQL.Parameters.AddWithValue("@NewName", NewName)
        cmdMySQL.Parameters.AddWithValue("@UserID", PGPsettings.ID)
        ' Only the first selected item is used, even if more are selected.
        cmdMySQL.Parameters.AddWithValue("@OldName", lstGroups.SelectedItems(0).ToString)

        Try
            connMySQL.Open()
            cmdMySQL.ExecuteNonQuery()
            cmdMySQL.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Change group name")
        Finally
            connMySQL.Close()
        End Try
        LoadGroups()
    End Sub

    Private Sub btnGroupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupDelete.Click
        Dim sqlQuery As String
        Dim cmdMySQL As MySqlCommand
        Dim result As MsgBoxResult

        If lstGroups.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Only Yes goes on to delete. No and Cancel leave the Select Case without doing anything.
        result = MsgBox("Delete group: " & lstGroups.SelectedItems(0).ToString & "?", _
             MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
             "Delete group")

        Select Case result
            Case MsgBoxResult.Yes
                ' This deletes every row of this user whose name matches, so duplicate names are
                ' removed together.
                sqlQuery = "DELETE FROM GPSgroups WHERE (UserID = @UserID AND Name = @Name)"
                cmdMySQL = New MySqlCommand(sqlQuery, connMySQL)
                cmdMySQL.Parameters.AddWithValue("@UserID", PGPsettings.ID)
                cmdMySQL.Parameters.AddWithValue("@Name", lstGroups.SelectedItems(0).ToString)
                Try
                    connMySQL.Open()
                    cmdMySQL.ExecuteNonQuery()
                    cmdMySQL.Dispose()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Delete group")
                Finally
                    connMySQL.Close()
                End Try
                LoadGroups()
        End Select
    End Sub
End Class
