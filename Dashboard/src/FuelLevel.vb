''' <summary>
''' Shows fuel as one of eleven background images chosen by Level, read as a percent from 0 to 100,
''' with labels for the percent and for litres. Setting Level stores it and calls ChangeData, which
''' moves itself to the UI thread if needed, picks the image, computes litres from Capacity and
''' refreshes. Setting Capacity does not redraw.
''' </summary>
Public Class FuelLevel
    Private m_Level As Integer = 0
    Private m_Capacity As Integer = 50
    Private Delegate Sub delMethodChange(ByVal value As Decimal)

    Public Property Level() As Integer
        Get
            Return m_Level
        End Get
        Set(ByVal value As Integer)
            m_Level = value
            ChangeData(value)
        End Set
    End Property

    Public Property Capacity() As Integer
        Get
            Return m_Capacity
        End Get
        Set(ByVal value As Integer)
            m_Capacity = value
        End Set
    End Property

    Private Sub ChangeData(ByVal value As Decimal)
        ' Calls made from another thread are re-run synchronously on the control's own thread.
        If Me.InvokeRequired Then
            Dim _delegate As New delMethodChange(AddressOf ChangeData)
            Me.Invoke(_delegate, value)
            Exit Sub
        End If


        ' The first matching case wins, so 95 selects image 9. Values below 0 or above 100 fall to
        ' image 0.
        Select Case value
            Case 0 To 10
                Me.BackgroundImage = ImageList1.Images(0)
            Case 11 To 20
                Me.BackgroundImage = ImageList1.Images(1)
            Case 21 To 30
                Me.BackgroundImage = ImageList1.Images(2)
            Case 31 To 40
                Me.BackgroundImage = ImageList1.Images(3)
            Case 41 To 50
                Me.BackgroundImage = ImageList1.Images(4)
            Case 51 To 60
                Me.BackgroundImage = ImageList1.Images(5)
            Case 61 To 70
                Me.BackgroundImage = ImageList1.Images(6)
            Case 71 To 80
                Me.BackgroundImage = ImageList1.Images(7)
            Case 81 To 90
                Me.BackgroundImage = ImageList1.Images(8)
            Case 91 To 95
                Me.BackgroundImage = ImageList1.Images(9)
            Case 95 To 100
                Me.BackgroundImage = ImageList1.Images(10)
            Case Else
                Me.BackgroundImage = ImageList1.Images(0)
        End Select

        lblFuel.Text = m_Level & "%"
        ' Litres are Capacity times the percent, rounded. For example, 37% of 50 is 18.5, which
        ' Math.Round rounds to even, giving 18L.
        lblLiter.Text = Math.Round((Me.m_Capacity * (value / 100)), 0) & "L"

        Me.Refresh()
    End Sub

End Class
