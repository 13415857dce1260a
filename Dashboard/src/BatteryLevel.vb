''' <summary>
''' Shows a battery voltage as one of eleven background images, chosen by the voltage's share of a
''' maximum, with the voltage printed in a label. Setting Level stores the value and calls
''' ChangeData, which moves itself onto the control's UI thread if needed, then picks the image,
''' updates the label and refreshes. Setting MAXlevel does not redraw, so it should be set before
''' Level.
''' </summary>
Public Class BatteryLevel
    Private m_Level As Decimal = 0
    Private m_MAXlevel As Integer = 12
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

    Public Property MAXlevel() As Integer
        Get
            Return m_MAXlevel
        End Get
        Set(ByVal value As Integer)
            m_MAXlevel = value
        End Set
    End Property

    Private Sub ChangeData(ByVal value As Decimal)
        ' When called from another thread, this re-runs ChangeData synchronously on the thread
        ' that owns the control and returns, so the image and label are only touched there.
        If Me.InvokeRequired Then
            Dim _delegate As New delMethodChange(AddressOf ChangeData)
            Me.Invoke(_delegate, value)
            Exit Sub
        End If

        ' Gives the level as a whole percent of MAXlevel, rounded by CInt. For example, 11.2 with
        ' a maximum of 12 gives 93.33, which becomes 93 and selects image 7. A MAXlevel of zero
        ' makes this Decimal division throw.
        Dim val As Integer = CInt((value / m_MAXlevel) * 100)


        Select Case val
            Case 0 To 8
                Me.BackgroundImage = ImageList1.Images(0)
            Case 9 To 25
                Me.BackgroundImage = ImageList1.Images(1)
            Case 26 To 42
                Me.BackgroundImage = ImageList1.Images(2)
            Case 43 To 58
                Me.BackgroundImage = ImageList1.Images(3)
            Case 59 To 75
                Me.BackgroundImage = ImageList1.Images(4)
            Case 76 To 83
                Me.BackgroundImage = ImageList1.Images(5)
            Case 84 To 91
                Me.BackgroundImage = ImageList1.Images(6)
            Case 92 To 93
                Me.BackgroundImage = ImageList1.Images(7)
            Case 94 To 95
                Me.BackgroundImage = ImageList1.Images(8)
            Case 96 To 98
                Me.BackgroundImage = ImageList1.Images(9)
            Case Is >= 99
                Me.BackgroundImage = ImageList1.Images(10)
            ' Only negative percentages reach this branch, because everything from 99 up is caught
            ' above.
            Case Else
                Me.BackgroundImage = ImageList1.Images(0)
        End Select

        ' The label shows the raw stored level, not the percent, with "Volt" on a second line.
        lblBattery.Text = m_Level & vbCrLf & "Volt"

        Me.Refresh()
    End Sub

End Class
