''' <summary>
''' Shows one connection as a small panel whose property setters store each value and push it into a
''' child control: the name label, the picture, the tooltips, the colour swatch and the status icon.
''' The checkbox and a double-click on the picture are turned into the two public events, each
''' carrying cID, so a host can track selection and activation by id. Status and StatusInfo reach
''' their controls through helpers that marshal onto the UI thread, so they may be set from worker
''' threads, while the other setters touch controls directly. cID should be set before the events
''' can fire.
''' </summary>
Public Class Connection

#Region "Enums"

    Public Enum eStatus As Integer
        ONline = 1
        OFFline = 2
    End Enum

    Public Enum eDeviceType As Integer
        Personal = 0
        Vehicle = 1
        Smartphone = 2
    End Enum

#End Region

#Region "Events"

    Public Event ConnectionDoubleClick(ByVal id As Integer)
    Public Event ConnectionSelectionChanged(ByVal id As Integer, ByVal bState As Boolean)

#End Region

#Region "Properties"

    Private m_cID As Integer
    Public Property cID() As Integer
        Get
            Return m_cID
        End Get
        Set(ByVal value As Integer)
            m_cID = value
        End Set
    End Property

    Private m_Selected As Boolean
    Public Property Selected() As Boolean
        Get
            Return m_Selected
        End Get
        Set(ByVal value As Boolean)
            m_Selected = value
            ' Changing Checked raises chkSelect_CheckedChanged, which recolours the box and raises
            ' ConnectionSelectionChanged, so selecting from code also notifies listeners;
            ' assigning the current value changes nothing and raises nothing.
            chkSelect.Checked = value
        End Set
    End Property

    Private m_UserName As String
    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
            lblName.Text = value
        End Set
    End Property

    Private m_UserInfo As String
    Public Property UserInfo() As String
        Get
            Return m_UserInfo
        End Get
        Set(ByVal value As String)
            m_UserInfo = value
            ' The user info becomes hover text on the main picture, separate from the status
            ' tooltip on pboStatus.
            Me.ToolTip1.SetToolTip(Me.pboImage, value)
        End Set
    End Property

    Private m_ImageLocation As String
    Public Property ImageLocation() As String
        Get
            Return m_ImageLocation
        End Get
        Set(ByVal value As String)
            m_ImageLocation = value
            pboImage.ImageLocation = value
            ' The image is read right after the location is assigned, and the snapshot is not
            ' refreshed if the picture box changes its image later.
            m_Image = pboImage.Image
        End Set
    End Property

    Private m_Image As Image
    Public ReadOnly Property Image() As Image
        Get
            Return m_Image
        End Get
    End Property

    Private m_Status As eStatus
    Public Property Status() As eStatus
        Get
            Return m_Status
        End Get
        Set(ByVal value As eStatus)
            m_Status = value

            ' Index 0 is used only for OFFline; ONline and any other value, including the default
            ' 0 before Status is set, get index 1.
            If value = eStatus.OFFline Then
                Me.SetStatusImage(Me.ImageList1.Images(0))
            Else
                Me.SetStatusImage(Me.ImageList1.Images(1))
            End If
        End Set
    End Property

    Private m_StatusInfo As String
    Public Property StatusInfo() As String
        Get
            Return m_StatusInfo
        End Get
        Set(ByVal value As String)
            m_StatusInfo = value
            Me.SetStatusImageToolTip(value)
        End Set
    End Property

    Private m_Color As Color
    Public Property Color() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal value As Color)
            m_Color = value
            Me.lblColor.BackColor = value
        End Set
    End Property

    Private m_Marked As Boolean
    Public Property Marked() As Boolean
        Get
            Return m_Marked
        End Get
        Set(ByVal value As Boolean)
            m_Marked = value

            If m_Marked Then
                ' The new font keeps the family and size but takes only this one style, so styles
                ' such as Bold are dropped.
                Me.lblName.Font = New System.Drawing.Font(Me.lblName.Font, System.Drawing.FontStyle.Underline)
            Else
                Me.lblName.Font = New System.Drawing.Font(Me.lblName.Font, System.Drawing.FontStyle.Regular)
            End If

        End Set
    End Property

    Private m_DeviceType As eDeviceType
    Public Property DeviceType() As eDeviceType
        Get
            Return m_DeviceType
        End Get
        Set(ByVal value As eDeviceType)
            ' Stored only; nothing on screen changes.
            Me.m_DeviceType = value
        End Set
    End Property

#End Region

#Region "Private events"

    Private Sub chkSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelect.CheckedChanged
        ' The field is written directly because going through Selected would assign Checked again
        ' from inside its own change handler.
        m_Selected = chkSelect.Checked

        If m_Selected Then
            chkSelect.BackColor = Color.Blue
        Else
            chkSelect.BackColor = Color.White
        End If

        RaiseEvent ConnectionSelectionChanged(Me.cID, m_Selected)
    End Sub

    Private Sub pboImage_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboImage.MouseDoubleClick
        RaiseEvent ConnectionDoubleClick(Me.cID)
    End Sub

#End Region

#Region "Private functions"

    Delegate Sub SetStatusImageCallback(ByVal image As Image)
    Private Sub SetStatusImage(ByVal image As Image)
        ' Off the UI thread, Invoke runs this same method again on the control's thread and blocks
        ' until it finishes. On that second call InvokeRequired is false, so the image is assigned
        ' there.
        If Me.pboStatus.InvokeRequired Then
            Dim d As New SetStatusImageCallback(AddressOf SetStatusImage)
            Me.pboStatus.Invoke(d, New Object() {image})
        Else
            Me.pboStatus.Image = image
        End If
    End Sub

    Delegate Sub SetStatusImageToolTipCallback(ByVal text As String)
    Private Sub SetStatusImageToolTip(ByVal text As String)
        ' Same marshalling pattern as SetStatusImage, applied to the status tooltip text.
        If Me.pboStatus.InvokeRequired Then
            Dim d As New SetStatusImageToolTipCallback(AddressOf SetStatusImageToolTip)
            Me.pboStatus.Invoke(d, New Object() {text})
        Else
            Me.ToolTip1.SetToolTip(Me.pboStatus, text)
        End If
    End Sub

#End Region

End Class
