' A WinForms control that paints a round gauge. It draws a filled ellipse, a 240-degree arc of
' ticks with a label on every second tick, the current value as text below the center, and a
' needle pointing at that value. Properties store the colors and the min/max/value/tick spacing.
' Their setters call Invalidate, so OnPaint redraws from these fields. The Minimum and Maximum
' setters refuse to cross each other and clamp the current value into the new range, which keeps
' OnPaint's angle math within the sweep.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Namespace Board
Public Class SpeedoMeter
    Inherits Control

#Region "private fields"

    Private m_scaleBackground As Color
    Private m_scaleTickColor As Color
    Private m_scaleNeedleColor As Color
    Private m_tickEvery As Integer
    Private min As Integer
    Private max As Integer
    Private m_value As Integer
    ''' <summary>
    ''' Factor used by ToRad, because Math.Sin and Math.Cos take radians while the gauge angles are
    ''' in degrees.
    ''' </summary>
    Private Const degreeToRadian As Double = Math.PI / 180

#End Region

#Region "constructor"

    ''' <summary>
    ''' One StringFormat, centered on both axes, serves both the tick labels and the value text.
    ''' </summary>
    Private format As New StringFormat(StringFormatFlags.NoWrap)

    Public Sub New()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center

        MyBase.ForeColor = Color.LightGray
        ' Double buffering plus painting only in WM_PAINT lets each Invalidate repaint the whole
        ' gauge without flicker.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

        m_scaleBackground = Color.Black
        m_scaleTickColor = Color.Gray
        m_scaleNeedleColor = Color.White
        min = 0
        max = 220

        m_tickEvery = 10
        m_value = 0
    End Sub

#End Region

#Region "Properties"

    <DefaultValue(GetType(Color), "LightGray")> _
    <Category("Appearance")> _
    Public Overloads Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
        Set(ByVal value As Color)
            MyBase.ForeColor = value
        End Set
    End Property

    <DefaultValue(GetType(Color), "Black")> _
    <Category("Appearance")> _
    Public Property ScaleBackground() As Color
        Get
            Return m_scaleBackground
        End Get
        Set(ByVal value As Color)
            m_scaleBackground = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "Gray")> _
    <Category("Appearance")> _
    Public Property ScaleTickColor() As Color
        Get
            Return m_scaleTickColor
        End Get
        Set(ByVal value As Color)
            m_scaleTickColor = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(Color), "White")> _
    <Category("Appearance")> _
    Public Property ScaleNeedleColor() As Color
        Get
            Return m_scaleNeedleColor
        End Get
        Set(ByVal value As Color)
            m_scaleNeedleColor = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(0)> _
    <Category("Value")> _
    Public Property Value() As Integer
        Get
            Return m_value
        End Get
        Set(ByVal value As Integer)
            ' Both bounds are inclusive. With the defaults 0..220, a value of 220 is accepted and
            ' 221 throws.
            If value < min OrElse value > max Then
                Throw New ArgumentOutOfRangeException(String.Format("Value has to be >={0} and <={1}", min, max))
            End If
            m_value = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(0)> _
    <Category("Value")> _
    Public Property Minimum() As Integer
        Get
            Return min
        End Get
        Set(ByVal value As Integer)
            ' Keeping min strictly below max means max - min is never zero in the tick count or
            ' needle angle in OnPaint.
            If value >= max Then
                Throw New ArgumentOutOfRangeException("value", String.Format("Minimum has to be <{0}", max))
            End If
            min = value
            ' Raises the value if it now falls below the new minimum. For example, a value of 5
            ' becomes 20 when Minimum is set to 20.
            m_value = Math.Max(m_value, min)
            Invalidate()
        End Set
    End Property

    <DefaultValue(220)> _
    <Category("Value")> _
    Public Property Maximum() As Integer
        Get
            Return max
        End Get
        Set(ByVal value As Integer)
            If value <= min Then
                Throw New ArgumentOutOfRangeException("value", String.Format("Maximum has to be >{0}", min))
            End If
            max = value
            m_value = Math.Min(m_value, max)
            Invalidate()
        End Set
    End Property

    <DefaultValue(10)> _
    <Category("Value")> _
    Public Property TickEvery() As Integer
        Get
            Return m_tickEvery
        End Get
        Set(ByVal value As Integer)
            ' The spacing must be positive and smaller than the range. With 0..220, that allows 1
            ' to 219. Zero would divide by zero when numTicks is computed.
            If value <= 0 OrElse value >= max - min Then
                Throw New ArgumentOutOfRangeException("value", "Please choose a smaller Value for tick distance")
            End If
            m_tickEvery = value
            Invalidate()
        End Set
    End Property

#End Region

#Region "drawing"
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.CompositingQuality = CompositingQuality.HighQuality
        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' The rectangle is 1.2 times the control height, so the ellipse runs past the bottom edge.
        ' The center lands near 0.6 of the height, leaving room below it for the value text.
        Dim surfaceRect As New Rectangle(5, 5, Width - 10, CInt(Math.Truncate(Height * 1.2)))

        ' Compute center point and radius
        Dim center As New Point(surfaceRect.Left + (surfaceRect.Width \ 2), surfaceRect.Top + (surfaceRect.Height \ 2))
        Dim radiusX = surfaceRect.Width \ 2
        Dim radiusY = surfaceRect.Height \ 2

        Dim angle As Double

        'Draw Background
        Using backBrush As Brush = New SolidBrush(m_scaleBackground)
            e.Graphics.FillEllipse(backBrush, surfaceRect)
        End Using

        'Draw 3D Effect
        Using border As New Pen(ControlPaint.Light(m_scaleBackground), 3)
            e.Graphics.DrawEllipse(border, surfaceRect)
        End Using

        'Overall ticks
        Dim numTicks As Double = CSng(max - min) / CSng(m_tickEvery)
        'Angle between two ticks
        Dim tickDistance As Double = 240 / numTicks
        ' Screen y grows downward, so -210 degrees lies lower-left of the center, -90 is straight
        ' up, and the sweep ends at +30, lower-right.
        angle = -210


        Using strTickColor As Brush = New SolidBrush(m_scaleTickColor)
            'Draw ticks
            Using tickPen As New Pen(m_scaleTickColor, 3)
                tickPen.EndCap = LineCap.Round
                tickPen.StartCap = LineCap.Round
                Dim i As Integer
                ' CInt rounds, so 22 intervals give 23 ticks (0..22). A count of 7.33 gives ticks
                ' 0..7, and the last one stops short of +30 degrees.
                For i = 0 To CInt(numTicks)
                    'Unit vector
                    Dim y As Double = Math.Sin(ToRad(angle))
                    Dim x As Double = Math.Cos(ToRad(angle))

                    ' calculate coordinates of ticks start and end
                    Dim x_start As Integer = CInt(Math.Truncate(center.X + x * (radiusX * 0.9)))
                    Dim x_end As Integer = CInt(Math.Truncate(center.X + x * (radiusX * 0.75)))
                    Dim y_start As Integer = CInt(Math.Truncate(center.Y + y * (radiusY * 0.9)))
                    Dim y_end As Integer = CInt(Math.Truncate(center.Y + y * (radiusY * 0.75)))

                    e.Graphics.DrawLine(tickPen, x_start, y_start, x_end, y_end)

                    ' Even ticks get a label at 60% of the radius showing min + i * tickEvery. For
                    ' example, i = 2 with spacing 10 shows 20.
                    If i Mod 2 = 0 Then
                        'Drawing text every second Tick
                        x_start = CInt(Math.Truncate(center.X + x * (radiusX * 0.6)))
                        y_start = CInt(Math.Truncate(center.Y + y * (radiusY * 0.6)))
                        e.Graphics.DrawString((min + i * m_tickEvery).ToString(), Font, strTickColor, x_start, y_start, format)
                    End If
                    angle += tickDistance
                Next i
            End Using
        End Using

        'Draw value
        Using brush As New SolidBrush(ForeColor)
            ' The value is centered in the band from the center line down to the control's bottom
            ' edge.
            e.Graphics.DrawString(m_value.ToString(), Font, brush, New RectangleF(0, center.Y, Width, Height - center.Y), format)
        End Using

        'Get angle for length
        angle = -210 + ((m_value - min) / (max - min)) * 240
        Using AngleIndicatorPen As New Pen(m_scaleNeedleColor, 5)
            AngleIndicatorPen.EndCap = LineCap.Round
            AngleIndicatorPen.StartCap = LineCap.Triangle
            ' Angle indicator
            Dim r_y As Double = Math.Sin(ToRad(angle))
            Dim r_x As Double = Math.Cos(ToRad(angle))
            ' The needle spans from 85% of the radius down to 10%, leaving the middle for the hub.
            Dim r_x_start As Integer = CInt(Math.Truncate(center.X + r_x * (radiusX * 0.85)))
            Dim r_x_end As Integer = CInt(Math.Truncate(center.X + r_x * (radiusX * 0.1)))
            Dim r_y_start As Integer = CInt(Math.Truncate(center.Y + r_y * (radiusY * 0.85)))
            Dim r_y_end As Integer = CInt(Math.Truncate(center.Y + r_y * (radiusY * 0.1)))

            e.Graphics.DrawLine(AngleIndicatorPen, r_x_start, r_y_start, r_x_end, r_y_end)
        End Using

        'Indicator Ellipse
        Using indicator As Brush = New SolidBrush(m_scaleNeedleColor)
            ' The hub is an ellipse with half-axes at 7.5% of each radius, centered on the gauge
            ' center and covering the needle's inner end.
            Dim y As Integer = CInt(Math.Truncate(radiusY * 0.075))
            Dim x As Integer = CInt(Math.Truncate(radiusX * 0.075))
            e.Graphics.FillEllipse(indicator, center.X - x, center.Y - y, x * 2, y * 2)
        End Using
    End Sub

    'Convert degree to radiant
    Private Shared Function ToRad(ByVal degree As Double) As Double
        ' For example, -90 degrees becomes -π/2.
        Return degree * degreeToRadian
    End Function
#End Region
End Class
End Namespace
