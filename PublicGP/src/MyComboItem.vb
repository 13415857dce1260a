''' <summary>
''' Combo box entry that pairs a read-only integer ID with display text, shown through ToString.
''' </summary>
Class MyComboItem
    Public ReadOnly ID As Integer
    Public ReadOnly Text As String


    Public Sub New(ByVal ID As Integer, ByVal Text As String)
        Me.ID = ID
        Me.Text = Text

    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function


End Class
