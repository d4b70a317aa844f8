Imports System.Reflection

''' <summary>
''' Drives MapNavControl as a host joins it: the stand-in map with one layer and extents 0 to 1000 on
''' both axes, MaxWidth and MaxHeight 1000, steps 50. Mouse input goes through the controls' own
''' OnMouse* methods, which raise the events that MapNavControl handles.
''' </summary>
Public Class MapNavTests
    Private ReadOnly map As New AxMapWinGIS.AxMap With {.NumLayers = 1}
    Private ReadOnly nav As New MapNavControl With {.MaxWidth = 1000, .MaxHeight = 1000, .SliderStepSizeX = 50, .SliderStepSizeY = 50}
    Private ReadOnly trk As TrackBar = nav.trkZoomTool
    Private ReadOnly pad As PictureBox = nav.picJoyStick

    Public Sub New()
        SetExtents(0, 0, 1000, 1000)
        nav.MapControl = map
    End Sub

    Private Sub SetExtents(ByVal xMin As Double, ByVal yMin As Double, ByVal xMax As Double, ByVal yMax As Double)
        Dim ext As New MapWinGIS.Extents
        ext.SetBounds(xMin, yMin, 0, xMax, yMax, 0)
        map.Extents = ext
    End Sub

    Private Sub AssertExtents(ByVal xMin As Double, ByVal yMin As Double, ByVal xMax As Double, ByVal yMax As Double)
        Dim ext As MapWinGIS.Extents = map.Extents
        Assert.Equal({xMin, yMin, xMax, yMax}, {Math.Round(ext.xMin, 2), Math.Round(ext.yMin, 2), Math.Round(ext.xMax, 2), Math.Round(ext.yMax, 2)})
    End Sub

    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Private Shared Function LeftPress(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ' The y of trkZoomTool's thumb centre at value v, which counts up from the bottom: the arrow
    ' buttons are as long as the slider is wide and the thumb is 10 long.
    Private Function ThumbY(ByVal v As Integer) As Integer
        Dim a0 As Integer = trk.Width + 5
        Return trk.Height - a0 - (trk.Height - 2 * a0) * v \ 10
    End Function

    <Fact>
    Public Sub SliderZoomsTheMapAboutItsCentre()
        trk.Value = 4
        AssertExtents(100, 100, 900, 900)

        map.NumLayers = 0
        trk.Value = 2
        AssertExtents(100, 100, 900, 900)
    End Sub

    <Fact>
    Public Sub PadPansWhileHeld()
        Raise(pad, "OnMouseDown", LeftPress(pad.Width - 2, pad.Height \ 2))
        AssertExtents(66.67, 0, 1066.67, 1000)
        Assert.True(nav.tmrZoomTool.Enabled)

        Raise(nav.tmrZoomTool, "OnTick", EventArgs.Empty)
        AssertExtents(133.33, 0, 1133.33, 1000)

        Raise(pad, "OnMouseUp", LeftPress(pad.Width - 2, pad.Height \ 2))
        Assert.False(nav.tmrZoomTool.Enabled)
        Raise(nav.tmrZoomTool, "OnTick", EventArgs.Empty)
        AssertExtents(133.33, 0, 1133.33, 1000)
    End Sub

    <Fact>
    Public Sub SliderFollowsTheMap()
        ' 800 wide and 700 high: the width and height fractions, 0.6 and 0.4, average to value 5.
        SetExtents(100, 150, 900, 850)
        Assert.Equal(5, trk.Value)
        AssertExtents(100, 150, 900, 850)

        SetExtents(0, 0, 1000, 1200)
        Assert.Equal(0, trk.Value)

        SetExtents(0, 0, 1000, 400)
        Assert.Equal(10, trk.Value)
    End Sub

    <Fact>
    Public Sub SliderTakesThumbArrowAndTrackPresses()
        Dim changes As Integer = 0
        AddHandler trk.ValueChanged, Sub() changes += 1

        Raise(trk, "OnMouseDown", LeftPress(trk.Width \ 2, ThumbY(0)))
        Raise(trk, "OnMouseMove", LeftPress(trk.Width \ 2, ThumbY(6)))
        Raise(trk, "OnMouseUp", LeftPress(trk.Width \ 2, ThumbY(6)))
        Assert.Equal(6, trk.Value)

        Raise(trk, "OnMouseDown", LeftPress(trk.Width \ 2, 2))
        Assert.Equal(7, trk.Value)

        Raise(trk, "OnMouseDown", LeftPress(trk.Width \ 2, ThumbY(2)))
        Assert.Equal(4, trk.Value)
        Assert.Equal(3, changes)

        trk.Value = 99
        Assert.Equal(10, trk.Value)
    End Sub

    ''' <summary>
    ''' The pad's thirds, horizontal first: corners pan left or right, the middle of the top and
    ''' bottom pans up or down, the centre moves nothing.
    ''' </summary>
    <Theory>
    <InlineData(27, 27, 1, 0)>
    <InlineData(2, 2, -1, 0)>
    <InlineData(14, 2, 0, -1)>
    <InlineData(14, 27, 0, 1)>
    <InlineData(14, 14, 0, 0)>
    Public Sub PadThirdsPickTheDirection(ByVal x As Integer, ByVal y As Integer, ByVal dx As Integer, ByVal dy As Integer)
        Raise(pad, "OnMouseDown", LeftPress(x, y))
        ' Screen y grows downwards, map y upwards: the top third pans up.
        AssertExtents(dx * 66.67, -dy * 66.67, 1000 + dx * 66.67, 1000 - dy * 66.67)
        Assert.Equal(dx <> 0 Or dy <> 0, nav.tmrZoomTool.Enabled)
    End Sub
End Class
