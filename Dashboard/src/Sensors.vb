''' <summary>
''' Shows sensor and alarm states as images and text on a set of picture boxes and labels. Each
''' property setter stores a Short in its field and then swaps the image of the matching picture
''' box, so assigning a value both records the state and redraws it. Inputs AD3 to AD8 take their
''' images from ImageList1, while the engine, SOS and alarm flags use ImageList2. The AD*type values
''' only change how a zero or positive reading is drawn, and they are read at assignment time, so a
''' type must be set before its reading for the picture to match. Clicking a picture box writes a
''' reset value back through the same setter: -1 for the inputs, engine and SOS, and 0 for the alarm
''' flags.
''' </summary>
Public Class Sensors

    ''' <summary>
    ''' Last reading of each input; the setters sort it as negative, zero or positive, so the exact
    ''' magnitude never affects the image.
    ''' </summary>
    Private m_AD3 As Short
    Private m_AD4 As Short
    Private m_AD5 As Short
    Private m_AD6 As Short
    Private m_AD7 As Short
    Private m_AD8 As Short
    ''' <summary>
    ''' Engine and SOS compare against specific codes, while the remaining flags only test for
    ''' exactly 1.
    ''' </summary>
    Private m_Engine As Short
    Private m_SOS As Short
    Private m_Speeding As Short
    Private m_Battery As Short
    Private m_Movement As Short
    Private m_Geofence As Short
    Private m_PowerCut As Short
    Private m_GpsAntennaCut As Short
    Private m_Heading_Change As Short
    ''' <summary>
    ''' Per-input polarity: 0 maps a zero reading to Images(0) and a positive one to Images(1), and
    ''' any other value swaps the pair. Changing a type does not redraw anything.
    ''' </summary>
    Private m_AD3type As Short
    Private m_AD4type As Short
    Private m_AD5type As Short
    Private m_AD6type As Short
    Private m_AD7type As Short
    Private m_AD8type As Short

    Public Property AD3() As Short
        Get
            Return Me.m_AD3
        End Get
        Set(ByVal Value As Short)

            Me.m_AD3 = Value
            ' Worked cases: type 0 with value 0 shows Images(0), type 0 with value 7 shows
            ' Images(1), type 1 with value 7 shows Images(0), and any negative value shows
            ' Images(2).
            Select Case Value
                ' A negative reading ignores the type entirely; this is the state the click
                ' handler writes with -1.
                Case Is < 0
                    pbAD3.Image = ImageList1.Images(2)
                Case 0
                    ' The type is read here on every assignment, so setting AD3type after AD3
                    ' leaves the old image until AD3 is assigned again.
                    If Me.m_AD3type = 0 Then
                        pbAD3.Image = ImageList1.Images(0)
                    Else
                        pbAD3.Image = ImageList1.Images(1)
                    End If
                ' The three cases cover every Short, so every assignment replaces the image.
                Case Is > 0
                    If Me.m_AD3type = 0 Then
                        pbAD3.Image = ImageList1.Images(1)
                    Else
                        pbAD3.Image = ImageList1.Images(0)
                    End If
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Same three-way mapping as AD3, applied to pbAD4 with m_AD4type.
    ''' </summary>
    Public Property AD4() As Short
        Get
            Return Me.m_AD4
        End Get
        Set(ByVal Value As Short)
            Me.m_AD4 = Value
            Select Case Value
                Case Is < 0
                    pbAD4.Image = ImageList1.Images(2)
                Case 0
                    ' As with AD3, the polarity read here is whatever AD4type holds at the moment
                    ' of assignment.
                    If Me.m_AD4type = 0 Then
                        pbAD4.Image = ImageList1.Images(0)
                    Else
                        pbAD4.Image = ImageList1.Images(1)
                    End If
                Case Is > 0
                    If Me.m_AD4type = 0 Then
                        pbAD4.Image = ImageList1.Images(1)
                    Else
                        pbAD4.Image = ImageList1.Images(0)
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same mapping as AD3, applied to pbAD5 with m_AD5type.
    ''' </summary>
    Public Property AD5() As Short
        Get
            Return Me.m_AD5
        End Get

        Set(ByVal Value As Short)
            Me.m_AD5 = Value
            Select Case Value
                Case Is < 0
                    pbAD5.Image = ImageList1.Images(2)
                Case 0
                    If Me.m_AD5type = 0 Then
                        pbAD5.Image = ImageList1.Images(0)
                    Else
                        pbAD5.Image = ImageList1.Images(1)
                    End If
                Case Is > 0
                    If Me.m_AD5type = 0 Then
                        pbAD5.Image = ImageList1.Images(1)
                    Else
                        pbAD5.Image = ImageList1.Images(0)
                    End If
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Same mapping as AD3, applied to pbAD6 with m_AD6type.
    ''' </summary>
    Public Property AD6() As Short
        Get
            Return Me.m_AD6
        End Get
        Set(ByVal Value As Short)
            Me.m_AD6 = Value
            Select Case Value
                Case Is < 0
                    pbAD6.Image = ImageList1.Images(2)
                Case 0
                    If Me.m_AD6type = 0 Then
                        pbAD6.Image = ImageList1.Images(0)
                    Else
                        pbAD6.Image = ImageList1.Images(1)
                    End If
                Case Is > 0
                    If Me.m_AD6type = 0 Then
                        pbAD6.Image = ImageList1.Images(1)
                    Else
                        pbAD6.Image = ImageList1.Images(0)
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same mapping as AD3, applied to pbAD7 with m_AD7type.
    ''' </summary>
    Public Property AD7() As Short
        Get
            Return Me.m_AD7
        End Get
        Set(ByVal Value As Short)
            Me.m_AD7 = Value
            Select Case Value
                Case Is < 0
                    pbAD7.Image = ImageList1.Images(2)
                Case 0
                    If Me.m_AD7type = 0 Then
                        pbAD7.Image = ImageList1.Images(0)
                    Else
                        pbAD7.Image = ImageList1.Images(1)
                    End If
                Case Is > 0
                    If Me.m_AD7type = 0 Then
                        pbAD7.Image = ImageList1.Images(1)
                    Else
                        pbAD7.Image = ImageList1.Images(0)
                    End If
            End Select


        End Set
    End Property

    ''' <summary>
    ''' Same mapping as AD3, applied to pbAD8 with m_AD8type.
    ''' </summary>
    Public Property AD8() As Short
        Get
            Return Me.m_AD8
        End Get
        Set(ByVal Value As Short)
            Me.m_AD8 = Value
            Select Case Value
                Case Is < 0
                    pbAD8.Image = ImageList1.Images(2)
                Case 0
                    If Me.m_AD8type = 0 Then
                        pbAD8.Image = ImageList1.Images(0)
                    Else
                        pbAD8.Image = ImageList1.Images(1)
                    End If
                Case Is > 0
                    If Me.m_AD8type = 0 Then
                        pbAD8.Image = ImageList1.Images(1)
                    Else
                        pbAD8.Image = ImageList1.Images(0)
                    End If
            End Select

        End Set
    End Property

    Public Property Engine() As Short
        Get
            Return Me.m_Engine
        End Get
        Set(ByVal Value As Short)
            Me.m_Engine = Value
            ' Only 2 and -1 have their own images. 0, 1 and any other value all fall through to
            ' Images(0), so a value of 1 looks the same as 0 here.
            Select Case Value
                Case 2
                    pbEngine.Image = ImageList2.Images(1)
                Case -1
                    ' -1 is the value written when pbEngine is clicked.
                    pbEngine.Image = ImageList2.Images(2)
                Case Else
                    pbEngine.Image = ImageList2.Images(0)
            End Select


        End Set
    End Property

    Public Property SOS() As Short
        Get
            Return Me.m_SOS
        End Get
        Set(ByVal Value As Short)
            Me.m_SOS = Value

            ' Here 1 rather than 2 selects the active image. -1, written by the click handler,
            ' shows Images(5), and every other value, including 0 and 2, shows Images(3).
            Select Case Value
                Case 1
                    pbSOS.Image = ImageList2.Images(4)
                Case -1
                    pbSOS.Image = ImageList2.Images(5)
                Case Else
                    pbSOS.Image = ImageList2.Images(3)
            End Select

        End Set
    End Property

    Public Property Speeding() As Short
        Get
            Return Me.m_Speeding
        End Get
        Set(ByVal Value As Short)
            Me.m_Speeding = Value
            ' Only exactly 1 counts as set. 0, -1, 2 and every other value show Images(19).
            If Value = 1 Then
                pboSpeeding.Image = ImageList2.Images(18)
            Else
                pboSpeeding.Image = ImageList2.Images(19)
            End If
        End Set
    End Property

    Public Property Battery() As Short
        Get
            Return Me.m_Battery
        End Get
        Set(ByVal Value As Short)
            Me.m_Battery = Value
            ' Images(6) for exactly 1, otherwise Images(7). Each flag uses its own adjacent pair
            ' of indices in ImageList2.
            If Value = 1 Then
                pboBattery.Image = ImageList2.Images(6)
            Else
                pboBattery.Image = ImageList2.Images(7)
            End If
        End Set
    End Property

    Public Property Movement() As Short
        Get
            Return Me.m_Movement
        End Get
        Set(ByVal Value As Short)
            Me.m_Movement = Value
            ' Images(14) for 1, Images(15) otherwise.
            If Value = 1 Then
                pboMovement.Image = ImageList2.Images(14)
            Else
                pboMovement.Image = ImageList2.Images(15)
            End If
        End Set
    End Property

    Public Property Geofence() As Short
        Get
            Return Me.m_Geofence
        End Get
        Set(ByVal Value As Short)
            Me.m_Geofence = Value
            ' Images(8) for 1, Images(9) otherwise.
            If Value = 1 Then
                pboGeofence.Image = ImageList2.Images(8)
            Else
                pboGeofence.Image = ImageList2.Images(9)
            End If
        End Set
    End Property

    Public Property PowerCut() As Short
        Get
            Return Me.m_PowerCut
        End Get
        Set(ByVal Value As Short)
            Me.m_PowerCut = Value
            ' Images(16) for 1, Images(17) otherwise.
            If Value = 1 Then
                pboPowerCut.Image = ImageList2.Images(16)
            Else
                pboPowerCut.Image = ImageList2.Images(17)
            End If
        End Set
    End Property

    Public Property GpsAntennaCut() As Short
        Get
            Return Me.m_GpsAntennaCut
        End Get
        Set(ByVal Value As Short)
            Me.m_GpsAntennaCut = Value
            ' Images(10) for 1, Images(11) otherwise.
            If Value = 1 Then
                pboGpsAntennaCut.Image = ImageList2.Images(10)
            Else
                pboGpsAntennaCut.Image = ImageList2.Images(11)
            End If
        End Set
    End Property

    Public Property Heading_Change() As Short
        Get
            Return Me.m_Heading_Change
        End Get
        Set(ByVal Value As Short)
            Me.m_Heading_Change = Value
            ' Images(12) for 1, Images(13) otherwise.
            If Value = 1 Then
                pboHeadingChange.Image = ImageList2.Images(12)
            Else
                pboHeadingChange.Image = ImageList2.Images(13)
            End If
        End Set
    End Property

    ''' <summary>
    ''' No field keeps the text, so these label properties are write-only and the value cannot be
    ''' read back through this class.
    ''' </summary>
    Public WriteOnly Property AD3text() As String
        Set(ByVal Value As String)
            lblAD3.Text = Value
        End Set
    End Property

    Public WriteOnly Property AD4text() As String
        Set(ByVal Value As String)
            lblAD4.Text = Value
        End Set
    End Property

    Public WriteOnly Property AD5text() As String
        Set(ByVal Value As String)
            lblAD5.Text = Value
        End Set
    End Property

    Public WriteOnly Property AD6text() As String
        Set(ByVal Value As String)
            lblAD6.Text = Value
        End Set
    End Property

    Public WriteOnly Property AD7text() As String
        Set(ByVal Value As String)
            lblAD7.Text = Value
        End Set
    End Property

    Public WriteOnly Property AD8text() As String
        Set(ByVal Value As String)
            lblAD8.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the polarity without touching pbAD3. It only takes effect on the next AD3 assignment.
    ''' </summary>
    Public Property AD3type() As Short
        Get
            Return Me.m_AD3type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD3type = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AD3type, this redraws nothing until AD4 is assigned.
    ''' </summary>
    Public Property AD4type() As Short
        Get
            Return Me.m_AD4type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD4type = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AD3type, this redraws nothing until AD5 is assigned.
    ''' </summary>
    Public Property AD5type() As Short
        Get
            Return Me.m_AD5type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD5type = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AD3type, this redraws nothing until AD6 is assigned.
    ''' </summary>
    Public Property AD6type() As Short
        Get
            Return Me.m_AD6type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD6type = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AD3type, this redraws nothing until AD7 is assigned.
    ''' </summary>
    Public Property AD7type() As Short
        Get
            Return Me.m_AD7type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD7type = Value
        End Set
    End Property

    ''' <summary>
    ''' Like AD3type, this redraws nothing until AD8 is assigned.
    ''' </summary>
    Public Property AD8type() As Short
        Get
            Return Me.m_AD8type
        End Get
        Set(ByVal Value As Short)
            Me.m_AD8type = Value
        End Set
    End Property

    ''' <summary>
    ''' Goes through the property rather than the field, so m_SOS becomes -1 and pbSOS switches to
    ''' Images(5) in one step.
    ''' </summary>
    Private Sub pbSOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSOS.Click
        Me.SOS = -1

    End Sub

    ''' <summary>
    ''' Through the setter, -1 shows Images(2) and the Engine getter then reports -1.
    ''' </summary>
    Private Sub pbEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEngine.Click
        Me.Engine = -1

    End Sub

    ''' <summary>
    ''' -1 lands in the negative case, so pbAD3 shows Images(2) whatever AD3type is.
    ''' </summary>
    Private Sub pbAD3_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD3.Click
        Me.AD3 = -1
    End Sub

    ''' <summary>
    ''' Same reset as AD3: the value becomes -1 and pbAD4 shows Images(2).
    ''' </summary>
    Private Sub pbAD4_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD4.Click
        Me.AD4 = -1
    End Sub

    ''' <summary>
    ''' The value becomes -1 and pbAD5 shows Images(2).
    ''' </summary>
    Private Sub pbAD5_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD5.Click
        Me.AD5 = -1
    End Sub

    ''' <summary>
    ''' The value becomes -1 and pbAD6 shows Images(2).
    ''' </summary>
    Private Sub pbAD6_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD6.Click
        Me.AD6 = -1
    End Sub

    ''' <summary>
    ''' The value becomes -1 and pbAD7 shows Images(2).
    ''' </summary>
    Private Sub pbAD7_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD7.Click
        Me.AD7 = -1
    End Sub

    ''' <summary>
    ''' The value becomes -1 and pbAD8 shows Images(2).
    ''' </summary>
    Private Sub pbAD8_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pbAD8.Click
        Me.AD8 = -1
    End Sub

    ''' <summary>
    ''' The flags reset to 0, the same state as any value other than 1, so the clear image
    ''' Images(19) returns.
    ''' </summary>
    Private Sub pboSpeeding_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboSpeeding.Click
        Me.Speeding = 0
    End Sub

    ''' <summary>
    ''' Resets to 0, which shows Images(7).
    ''' </summary>
    Private Sub pboBattery_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboBattery.Click
        Me.Battery = 0
    End Sub

    ''' <summary>
    ''' Resets to 0, which shows Images(15).
    ''' </summary>
    Private Sub pboMovement_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboMovement.Click
        Me.Movement = 0
    End Sub

    ''' <summary>
    ''' Resets to 0, which shows Images(9).
    ''' </summary>
    Private Sub pboGeofence_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboGeofence.Click
        Me.Geofence = 0
    End Sub

    ''' <summary>
    ''' Resets to 0, which shows Images(17).
    ''' </summary>
    Private Sub pboPowerCut_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboPowerCut.Click
        Me.PowerCut = 0
    End Sub

    Private Sub pboGpsAntennaCut_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboGpsAntennaCut.Click

        ' Resets to 0, which shows Images(11).
        Me.GpsAntennaCut = 0
    End Sub

    Private Sub pboHeadingChange_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles pboHeadingChange.Click
        ' Resets to 0, which shows Images(13).
        Me.Heading_Change = 0
    End Sub

End Class
