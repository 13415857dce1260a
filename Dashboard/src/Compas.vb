' Draws a compass whose N, S, W and E letters rotate around the control's centre as Heading
' changes, with a fixed vertical needle and text readouts of heading and altitude. Setting either
' property invalidates the control, so the Paint handler redraws from the stored values. Each
' paint creates its own Graphics, pens and brushes and disposes them at the end.
Imports GMap.NET

Public Class Compas

    Private _Heading As Integer = 0
    Private _Altitude As Integer = 0

    Public Property Heading() As Integer
        Set(ByVal value As Integer)
            _Heading = value
            Invalidate()
        End Set
        Get
            Return _Heading
        End Get
    End Property

    Public Property Altitude() As Integer
        Set(ByVal value As Integer)
            _Altitude = value
            Invalidate()
        End Set
        Get
            Return _Altitude
        End Get
    End Property

    Private Sub Compas_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        If Not IsHandleCreated Then Return

        Dim Thick As Short = 5
        Dim G As Graphics = CreateGraphics()
        Dim NorthPen As New Pen(Color.Crimson, Thick + 1)
        Dim OtherPen As New Pen(Color.Black, Thick + 1)
        Dim BS As New SolidBrush(Color.Black)
        Dim NS As New SolidBrush(Color.Chocolate)

        ' Radius for the letters is half the width less a 25 px margin, so a width of 125 gives
        ' 50.
        Dim w As Double = (ClientRectangle.Width - 25) / 2
        Dim ws As Integer = ClientRectangle.Width / 2

        Dim hs As Integer = ClientRectangle.Height / 2
        ' Half the font size is subtracted from each letter position to roughly centre the letter
        ' on its point.
        Dim f As Single = Font.Size / 2

        ' At heading 90, x equals w and y is 0, so N is drawn at the left edge and E at the top.
        Dim x As Double = Math.Sin(GMap.NET.GMaps.ToRadian(Heading)) * w
        Dim y As Double = Math.Cos(GMap.NET.GMaps.ToRadian(Heading)) * w

        G.DrawString("N", Font, NS, CSng(ws - x) - f, CSng(hs - y) - f)
        G.DrawString("S", Font, NS, CSng(ws + x) - f, CSng(hs + y) - f)
        ' W and E swap x and y to sit at right angles to the N–S axis.
        G.DrawString("W", Font, NS, CSng(ws - y) - f, CSng(hs + x) - f)
        G.DrawString("E", Font, NS, CSng(ws + y) - f, CSng(hs - x) - f)

        ' The needle is fixed: black from the centre to 20 px above the bottom, and red from 20 px
        ' below the top to the centre.
        G.DrawLine(OtherPen, ws, hs, ws, ClientRectangle.Height - 20)
        G.DrawLine(NorthPen, ws, 20, ws, hs)

        ' Heading is zero-padded to three digits, so 7 shows as "007°". Altitude is padded to four
        ' digits near the bottom left.
        G.DrawString(String.Format("{0,3:000}°", Heading), Font, BS, 0, 0)
        G.DrawString(String.Format("{0,4:0000}m", Altitude), Font, BS, 0, Height - 3 * f)
        G.Dispose()
        NorthPen.Dispose()
        OtherPen.Dispose()
        BS.Dispose()
        NS.Dispose()
    End Sub

End Class
