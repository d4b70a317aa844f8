' A stand-in for the MapWinGIS ActiveX map control (AxMapWinGIS.AxMap, MapWinGIS.Extents), which
' needs Windows COM. It renders no map: it keeps the view's bounds and paints them as text, with
' only the members that MapNav and its example call.

Namespace MapWinGIS
    Public Class Extents
        Public xMin, yMin, zMin, xMax, yMax, zMax As Double

        Public Sub SetBounds(ByVal xMin As Double, ByVal yMin As Double, ByVal zMin As Double, _
                ByVal xMax As Double, ByVal yMax As Double, ByVal zMax As Double)
            Me.xMin = xMin : Me.yMin = yMin : Me.zMin = zMin
            Me.xMax = xMax : Me.yMax = yMax : Me.zMax = zMax
        End Sub
    End Class
End Namespace

Namespace AxMapWinGIS
    Public Class AxMap
        Inherits Control

        Public Event ExtentsChanged As EventHandler
        Public Property NumLayers As Integer
        Public Property DisableWaitCursor As Boolean
        Private m_Extents As New MapWinGIS.Extents

        ''' <summary>The getter hands out a copy; the setter takes its bounds and raises ExtentsChanged.</summary>
        Public Property Extents() As MapWinGIS.Extents
            Get
                Return Copy(m_Extents)
            End Get
            Set(ByVal value As MapWinGIS.Extents)
                m_Extents = Copy(value)
                Invalidate()
                RaiseEvent ExtentsChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private Shared Function Copy(ByVal x As MapWinGIS.Extents) As MapWinGIS.Extents
            Dim c As New MapWinGIS.Extents
            c.SetBounds(x.xMin, x.yMin, x.zMin, x.xMax, x.yMax, x.zMax)
            Return c
        End Function

        ''' <summary>Shrinks the view about its centre by percent (0.02 is 2%).</summary>
        Public Sub ZoomIn(ByVal percent As Double)
            Zoom(1 - percent)
        End Sub

        Public Sub ZoomOut(ByVal percent As Double)
            Zoom(1 + percent)
        End Sub

        Private Sub Zoom(ByVal factor As Double)
            Dim e As MapWinGIS.Extents = Extents
            Dim dx As Double = (e.xMax - e.xMin) * factor / 2, dy As Double = (e.yMax - e.yMin) * factor / 2
            Dim cx As Double = (e.xMax + e.xMin) / 2, cy As Double = (e.yMax + e.yMin) / 2
            e.SetBounds(cx - dx, cy - dy, e.zMin, cx + dx, cy + dy, e.zMax)
            Extents = e
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim x As MapWinGIS.Extents = m_Extents
            e.Graphics.DrawString(String.Format("Map stand-in, {0} layer(s){1}x {2:0.#} to {3:0.#}{1}y {4:0.#} to {5:0.#}", _
                NumLayers, vbCrLf, x.xMin, x.xMax, x.yMin, x.yMax), Font, Brushes.Black, 10, 10)
        End Sub
    End Class
End Namespace
