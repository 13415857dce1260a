''' <summary>
''' Level is the unit's CSQ, the GSM signal quality from 0 to 31; 99 means the unit does not know
''' it. The picture shows 0 to 5 bars.
''' </summary>
Public Class GSMsignal
    Private m_Level As Short = 0
    Private Delegate Sub delMethodChange(ByVal value As Short)

    Public Property Level() As Short
        Get
            Return m_Level
        End Get
        Set(ByVal value As Short)
            m_Level = value
            ChangeData(value)
        End Set
    End Property

    Private Sub ChangeData(ByVal value As Short)
        If Me.InvokeRequired Then
            Dim _delegate As New delMethodChange(AddressOf ChangeData)
            Me.Invoke(_delegate, value)
            Exit Sub
        End If

        ' 99 and anything outside 1 to 31 show no bars.
        Select Case value
            Case 1 To 9
                Me.BackgroundImage = ImageList1.Images(1)
            Case 10 To 14
                Me.BackgroundImage = ImageList1.Images(2)
            Case 15 To 19
                Me.BackgroundImage = ImageList1.Images(3)
            Case 20 To 24
                Me.BackgroundImage = ImageList1.Images(4)
            Case 25 To 31
                Me.BackgroundImage = ImageList1.Images(5)
            Case Else
                Me.BackgroundImage = ImageList1.Images(0)
        End Select

        If value = 99 Then lblGSM.Text = "GSM ?" Else lblGSM.Text = "GSM " & value

        Me.Refresh()
    End Sub

End Class
