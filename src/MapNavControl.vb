''' <summary>
''' Ties a map control's view to a zoom slider, zoom buttons and a joystick pad, and moves the
''' slider back into step when the map's extents change elsewhere. A slider value v gives a view
''' MaxWidth - v*SliderStepSizeX wide and MaxHeight - v*SliderStepSizeY high, centred on the current
''' centre, and MapExtentsChanged maps extents back to a value. Two flags keep these two directions
''' from feeding each other: one is raised while this control sets extents, the other while it sets
''' the slider. A single timer repeats whatever action its Tag names while a button or the pad is
''' held. The slider and pan steps do nothing while the map has no layers.
''' </summary>
Public Class MapNavControl

    ''' <summary>
    ''' True only while MapExtentsChanged writes the slider, so trkZoomTool_ValueChanged does not
    ''' turn that value back into new extents.
    ''' </summary>
    Dim m_ValChangingFlag As Boolean = False
    ''' <summary>
    ''' True while this control sets extents or zooms the map, so MapExtentsChanged ignores the
    ''' resulting events instead of recomputing the slider from them.
    ''' </summary>
    Dim m_ExtChangingFlag As Boolean = False

    Private WithEvents m_Map As AxMapWinGIS.AxMap 'AxMap control reference
    Public WriteOnly Property MapControl() As AxMapWinGIS.AxMap
        Set(ByVal value As AxMapWinGIS.AxMap)
            ' The slider handler is the only code that tests m_Map for Nothing, so this must be
            ' set before the user can press a button or the pad.
            m_Map = value
        End Set
    End Property

    Private m_MaxWidth As Double
    ''' <summary>
    ''' Width in map units of the view at slider value 0, and the top of the range MapExtentsChanged
    ''' checks against.
    ''' </summary>
    Public Property MaxWidth() As Double
        Get
            Return m_MaxWidth
        End Get
        Set(ByVal value As Double)
            m_MaxWidth = value
        End Set
    End Property

    Private m_MaxHeight As Double
    Public Property MaxHeight() As Double
        Get
            Return m_MaxHeight
        End Get
        Set(ByVal value As Double)
            m_MaxHeight = value
        End Set
    End Property

    Private m_SliderStepSizeX As Double
    ''' <summary>
    ''' Map units taken off the view width for each slider step.
    ''' </summary>
    Public Property SliderStepSizeX() As Double
        Get
            Return m_SliderStepSizeX
        End Get
        Set(ByVal value As Double)
            m_SliderStepSizeX = value
        End Set
    End Property

    Private m_SliderStepSizeY As Double
    Public Property SliderStepSizeY() As Double
        Get
            Return m_SliderStepSizeY
        End Get
        Set(ByVal value As Double)
            m_SliderStepSizeY = value
        End Set
    End Property

    Private Sub btnZoomOutTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZoomOutOneStep()
    End Sub

    Private Sub btnZoomInTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ZoomInOneStep()
    End Sub

    Private Sub trkZoomTool_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkZoomTool.ValueChanged
        If m_Map Is Nothing Then Exit Sub

        If m_Map.NumLayers > 0 And Not m_ValChangingFlag Then

            ' For example, with MaxWidth 1000, SliderStepSizeX 90 and a slider value of 5, the new
            ' width is 1000 - 450 = 550.
            Dim newWidth As Double = m_MaxWidth - (trkZoomTool.Value * m_SliderStepSizeX)
            Dim newHeight As Double = m_MaxHeight - (trkZoomTool.Value * m_SliderStepSizeY)

            Dim ext As MapWinGIS.Extents = m_Map.Extents
            Dim xCenter As Double = (ext.xMax + ext.xMin) / 2
            Dim yCenter As Double = (ext.yMax + ext.yMin) / 2
            ' The flag is raised before Extents is assigned, so the ExtentsChanged event raised by
            ' that assignment is ignored and the slider keeps the value the user chose.
            m_ExtChangingFlag = True
            ' Z is set to 0 at both corners rather than kept from the old extents.
            ext.SetBounds(xCenter - (newWidth / 2), yCenter - (newHeight / 2), 0, _
                xCenter + (newWidth / 2), yCenter + (newHeight / 2), 0)

            m_Map.Extents = ext
            m_ExtChangingFlag = False
        End If
    End Sub

    Private Sub btnZoomInTool_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Only the timer's ticks zoom here, so the first step comes one interval after the press.
        tmrZoomTool.Enabled = True
        tmrZoomTool.Tag = "zoomingin"
    End Sub

    Private Sub btnZoomInTool_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        tmrZoomTool.Enabled = False
        tmrZoomTool.Tag = ""
    End Sub

    Private Sub tmrZoomTool_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrZoomTool.Tick

        ' An empty or unknown Tag matches no case, so a tick after a release does nothing.
        Select Case tmrZoomTool.Tag
            Case "zoomingin"
                ZoomInOneStep()
            Case "zoomingout"
                ZoomOutOneStep()
            Case "panningright"
                PanRightOneStep()
            Case "panningleft"
                PanLeftOneStep()
            Case "panningup"
                PanUpOneStep()
            Case "panningdown"
                PanDownOneStep()
        End Select
    End Sub


    Private Sub ZoomInOneStep()
        m_ExtChangingFlag = True
        ' Below its top value the slider moves, and its ValueChanged handler resizes the map; at
        ' the top the map is zoomed directly by 0.02, with the flag keeping MapExtentsChanged from
        ' resetting the slider.
        If trkZoomTool.Value < trkZoomTool.MaxValue Then
            trkZoomTool.Value += 1
        Else
            m_Map.ZoomIn(0.02)
        End If
        m_ExtChangingFlag = False
    End Sub

    Private Sub ZoomOutOneStep()
        m_ExtChangingFlag = True
        ' At the bottom of the slider, zooming out goes straight to the map by 0.05, so the view
        ' can grow past MaxWidth and MaxHeight.
        If trkZoomTool.Value > trkZoomTool.MinValue Then
            trkZoomTool.Value -= 1
        Else
            m_Map.ZoomOut(0.05)
        End If
        m_ExtChangingFlag = False
    End Sub

    Private Sub PanRightOneStep()
        If m_Map.NumLayers > 0 Then
            Dim ext As MapWinGIS.Extents = m_Map.Extents
            ' Each step is a fifteenth of the visible width, so a 1500-unit-wide view moves 100
            ' units; width and height stay the same.
            Dim stepSize As Double = (ext.xMax - ext.xMin) / 15
            ext.SetBounds(ext.xMin + stepSize, ext.yMin, ext.zMin, ext.xMax + stepSize, ext.yMax, ext.zMax)
            m_Map.Extents = ext
        End If
    End Sub

    Private Sub PanLeftOneStep()
        If m_Map.NumLayers > 0 Then
            Dim ext As MapWinGIS.Extents = m_Map.Extents
            Dim stepSize As Double = (ext.xMax - ext.xMin) / 15
            ext.SetBounds(ext.xMin - stepSize, ext.yMin, ext.zMin, ext.xMax - stepSize, ext.yMax, ext.zMax)
            m_Map.Extents = ext
        End If
    End Sub

    Private Sub PanUpOneStep()
        If m_Map.NumLayers > 0 Then
            Dim ext As MapWinGIS.Extents = m_Map.Extents
            ' Moving up adds to y, so the y axis grows upward on the map.
            Dim stepSize As Double = (ext.yMax - ext.yMin) / 15
            ext.SetBounds(ext.xMin, ext.yMin + stepSize, ext.zMin, ext.xMax, ext.yMax + stepSize, ext.zMax)
            m_Map.Extents = ext
        End If
    End Sub

    Private Sub PanDownOneStep()
        If m_Map.NumLayers > 0 Then
            Dim ext As MapWinGIS.Extents = m_Map.Extents
            Dim stepSize As Double = (ext.yMax - ext.yMin) / 15
            ext.SetBounds(ext.xMin, ext.yMin - stepSize, ext.zMin, ext.xMax, ext.yMax - stepSize, ext.zMax)
            m_Map.Extents = ext
        End If
    End Sub

    Private Sub btnZoomOutTool_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        tmrZoomTool.Enabled = True
        tmrZoomTool.Tag = "zoomingout"
    End Sub

    Private Sub btnZoomOutTool_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        tmrZoomTool.Enabled = False
        tmrZoomTool.Tag = ""
    End Sub

    Private Sub picJoyStick_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picJoyStick.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            PanMap(e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' The pad is split into thirds, and horizontal is tested first, so corners pan left or right.
    ''' On a 29-pixel pad, x above 19.14 pans right. The centre does nothing and leaves the timer as
    ''' it was. Dragging calls this again, so the direction follows the mouse; it steps only when
    ''' the direction changes, and the timer repeats the step while the button is held.
    ''' </summary>
    Private Sub PanMap(ByVal x, ByVal y)
        ' The old Tag is read before it is overwritten, so a step is taken only when the direction
        ' differs from the one already being repeated.
        Dim oldTag As Object = tmrZoomTool.Tag
        ' The wait cursor is turned off for the length of the drag and turned back on in
        ' picJoyStick_MouseUp.
        m_Map.DisableWaitCursor = True
        If x > (picJoyStick.Width * 0.66) Then
            tmrZoomTool.Tag = "panningright"
            tmrZoomTool.Enabled = True
            If oldTag <> "panningright" Then PanRightOneStep()
        ElseIf x < (picJoyStick.Width * 0.33) Then
            tmrZoomTool.Tag = "panningleft"
            tmrZoomTool.Enabled = True
            If oldTag <> "panningleft" Then PanLeftOneStep()
        ElseIf y > (picJoyStick.Height * 0.66) Then
            tmrZoomTool.Tag = "panningdown"
            tmrZoomTool.Enabled = True
            If oldTag <> "panningdown" Then PanDownOneStep()
        ElseIf y < (picJoyStick.Height * 0.33) Then
            tmrZoomTool.Tag = "panningup"
            tmrZoomTool.Enabled = True
            If oldTag <> "panningup" Then PanUpOneStep()
        End If
    End Sub

    Private JSx As Double
    Private JSy As Double
    Private Sub picJoyStick_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picJoyStick.MouseMove

        ' Uses the same thirds in the same order as PanMap, so the cursor shows the direction a
        ' press would pan; the centre leaves the last cursor unchanged.
        If e.X > picJoyStick.Width * 0.66 Then
            picJoyStick.Cursor = Cursors.PanEast
        ElseIf e.X < picJoyStick.Width * 0.33 Then
            picJoyStick.Cursor = Cursors.PanWest
        ElseIf e.Y > picJoyStick.Height * 0.66 Then
            picJoyStick.Cursor = Cursors.PanSouth
        ElseIf e.Y < picJoyStick.Height * 0.33 Then
            picJoyStick.Cursor = Cursors.PanNorth
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            PanMap(e.X, e.Y)
        End If
    End Sub

    Private Sub picJoyStick_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picJoyStick.MouseUp
        ' Releasing anywhere on the pad stops repeated panning; clearing the Tag makes the next
        ' press take an immediate step.
        tmrZoomTool.Enabled = False
        tmrZoomTool.Tag = ""
        m_Map.DisableWaitCursor = False
    End Sub

    Private Sub MapExtentsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Map.ExtentsChanged
        If m_Map.NumLayers > 0 And Not m_ExtChangingFlag Then

            Dim ext As MapWinGIS.Extents = m_Map.Extents
            Dim width As Double = ext.xMax - ext.xMin
            Dim height As Double = ext.yMax - ext.yMin


            ' The view size at the slider's top value; for example, MaxHeight 1000, step 90 and
            ' top value 10 give a minimum height of 100.
            Dim minWidth As Double = m_MaxWidth - trkZoomTool.MaxValue * m_SliderStepSizeX
            Dim minHeight As Double = m_MaxHeight - trkZoomTool.MaxValue * m_SliderStepSizeY

            ' Only the height decides whether the view is outside the slider's range; a height
            ' beyond either end pins the slider to that end.
            If height > m_MaxHeight Then
                m_ValChangingFlag = True
                trkZoomTool.Value = trkZoomTool.MinValue
                m_ValChangingFlag = False
            ElseIf height < minHeight Then
                m_ValChangingFlag = True
                trkZoomTool.Value = trkZoomTool.MaxValue
                m_ValChangingFlag = False
            Else
                ' Averages how far the height and the width each lie between their minimum and
                ' maximum, inverts that and scales by 10; a 550 by 550 view, with limits of 100
                ' and 1000 on both, gives (1 - 0.5) * 10 = 5, and CInt rounds halves to even.
                Dim relZoom As Integer = CInt((1 - ((height - minHeight) / (m_MaxHeight - minHeight) + (width - minWidth) / (m_MaxWidth - minWidth)) / 2) * 100 / 10)
                m_ValChangingFlag = True
                trkZoomTool.Value = relZoom
                m_ValChangingFlag = False
            End If

        End If
    End Sub

End Class
