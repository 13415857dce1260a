''' <summary>
''' Level is the HDOP of the unit's last fix: the lower, the better. 0 means the unit sent none,
''' and 20 or more is no usable fix; both show the empty picture.
''' </summary>
Public Class GPSsignal
    Private m_Level As Decimal = 0
    Private Delegate Sub delMethodChange(ByVal value As Decimal)

    Public Property Level() As Decimal
        Get
            Return m_Level
        End Get
        Set(ByVal value As Decimal)
            m_Level = value
            ChangeData(value)
        End Set
    End Property

    Private Sub ChangeData(ByVal value As Decimal)
        If Me.InvokeRequired Then
            Dim _delegate As New delMethodChange(AddressOf ChangeData)
            Me.Invoke(_delegate, value)
            Exit Sub
        End If

        Select Case value
            Case Is <= 0
                Me.BackgroundImage = ImageList1.Images(0)
            Case Is <= 1
                Me.BackgroundImage = ImageList1.Images(4)
            Case Is <= 2
                Me.BackgroundImage = ImageList1.Images(3)
            Case Is <= 5
                Me.BackgroundImage = ImageList1.Images(2)
            Case Is < 20
                Me.BackgroundImage = ImageList1.Images(1)
            Case Else
                Me.BackgroundImage = ImageList1.Images(0)
        End Select

        lblGPS.Text = "HDOP " & m_Level

        Me.Refresh()
    End Sub

End Class
