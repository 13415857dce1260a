''' <summary>
''' Shows one point of interest. Each property setter stores its value in a backing field and pushes
''' it straight to a child control, so the display follows every assignment. Selection is kept in
''' sync both ways through the checkbox. Double-clicking the picture raises PoiDoubleClick with the
''' current cID for the host to handle.
''' </summary>
Public Class PointOfInteres
    Private m_cID As Integer
    Private m_Active As Boolean
    Private m_ImageLocation As String
    Private m_PoiName As String
    Private m_Latitude As Decimal
    Private m_Longitude As Decimal
    Private m_Marked As Boolean
    Private m_Selected As Boolean
    ''' <summary>
    ''' Carries only the cID, so a listener must look up the item itself.
    ''' </summary>
    Public Event PoiDoubleClick(ByVal id As Integer)

    Public Property cID() As Integer
        Get
            Return m_cID
        End Get
        Set(ByVal value As Integer)
            m_cID = value
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal value As Boolean)
            m_Active = value
            ' False shows image 0 and True shows image 1, so ImageList1 must hold at least two
            ' images or this setter throws.
            If value = False Then
                pboActive.Image = ImageList1.Images(0)
            Else
                pboActive.Image = ImageList1.Images(1)
            End If
        End Set
    End Property

    Public Property ImageLocation() As String
        Get
            Return m_ImageLocation
        End Get
        Set(ByVal value As String)
            m_ImageLocation = value
            pboImage.ImageLocation = value
        End Set
    End Property

    Public Property PoiName() As String
        Get
            Return m_PoiName
        End Get
        Set(ByVal value As String)
            m_PoiName = value
            lblName.Text = value
        End Set
    End Property

    Public Property Latitude() As Decimal
        Get
            Return m_Latitude
        End Get
        Set(ByVal value As Decimal)
            m_Latitude = value
            ' The Decimal is turned into text by implicit conversion using the current culture, so
            ' 12.5 may show as "12,5".
            lblLatitude.Text = value
        End Set
    End Property

    Public Property Longitude() As Decimal
        Get
            Return m_Longitude
        End Get
        Set(ByVal value As Decimal)
            m_Longitude = value
            lblLongitude.Text = value
        End Set
    End Property

    Public Property Marked() As Boolean
        Get
            Return m_Marked
        End Get
        Set(ByVal value As Boolean)
            m_Marked = value
            If m_Marked = True Then
                ' The new Font takes the old one's family and size but replaces its whole style,
                ' so a Bold name becomes underline-only.
                lblName.Font = New Font(lblName.Font, FontStyle.Underline)
            Else
                lblName.Font = New Font(lblName.Font, FontStyle.Regular)
            End If
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return m_Selected
        End Get
        Set(ByVal value As Boolean)
            m_Selected = value
            ' Changing Checked fires chkSelect_CheckedChanged, which recolours the box. Assigning
            ' the value it already has raises no event and leaves the colour unchanged.
            chkSelect.Checked = value
        End Set
    End Property

    Private Sub chkSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelect.CheckedChanged
        ' Copying the state here keeps Selected correct when the user clicks the box instead of
        ' going through the setter.
        m_Selected = chkSelect.Checked
        If m_Selected = True Then
            chkSelect.BackColor = Color.Blue
        Else
            chkSelect.BackColor = Color.White
        End If
    End Sub

    Private Sub pboImage_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboImage.MouseDoubleClick
        RaiseEvent PoiDoubleClick(cID)
    End Sub

End Class
