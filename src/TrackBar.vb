''' <summary>
''' The zoom slider that MapNavControl places as trkZoomTool: an arrow button at each end and,
''' between them, a track with a thumb at Value. Vertical puts MaxValue at the top, Horizontal puts
''' MinValue at the left. The border, label, float value, value box, tick and focus settings, and
''' the points for brushes other than Linear, are kept but not drawn.
''' </summary>
Public Class TrackBar
    Inherits Control

    ''' <summary>
    ''' Draws and drives a one-axis slider whose geometry is worked out in two coordinates, a
    ''' distance along the track from the MinValue end and a distance across it, and Pt and Along
    ''' turn these into client pixels and back for either orientation. PosOf maps a value to the
    ''' thumb centre, ValueAt reverses it, and PartAt sorts a pointer position into a button, the
    ''' thumb or the bare track. The mouse handlers use PartAt to change Value and to record the
    ''' hovered and pressed parts in m_Hover and m_Down, which OnPaint then reads to pick colours.
    ''' Any change of Value, size or part state goes through Invalidate, so OnPaint always rebuilds
    ''' the picture from current state.
    ''' </summary>
    Public Enum eBrushStyle
        Linear
    End Enum

    Public Enum eShape
        Rectangle
    End Enum

    Public Enum eTickType
        None
    End Enum

    Public Enum eValueBox
        None
    End Enum

    Public Event ValueChanged As EventHandler

    Public Property AButColorA As Color
    Public Property AButColorB As Color
    Public Property AButColorBorder As Color
    Public Property ArrowColorDown As Color
    Public Property ArrowColorHover As Color
    Public Property ArrowColorUp As Color
    Public Property BorderColor As Color
    Public Property BorderShow As Boolean
    Public Property BrushDirection As Drawing2D.LinearGradientMode
    Public Property BrushStyle As eBrushStyle
    Public Property ChangeLarge As Integer
    Public Property ChangeSmall As Integer
    Public Property ColorDown As Color
    Public Property ColorDownBorder As Color
    Public Property ColorDownHiLt As Color
    Public Property ColorHover As Color
    Public Property ColorHoverBorder As Color
    Public Property ColorHoverHiLt As Color
    Public Property ColorUp As Color
    Public Property ColorUpBorder As Color
    Public Property ColorUpHiLt As Color
    Public Property FloatValue As Boolean
    Public Property FloatValueFont As Font
    Public Property FloatValueFontColor As Color
    Public Property Label As String
    Public Property LabelAlighnment As StringAlignment
    Public Property LabelColor As Color
    Public Property LabelFont As Font
    Public Property LabelPadding As Padding
    Public Property LabelShow As Boolean
    Public Property MaxValue As Integer
    Public Property MinValue As Integer
    Public Property Orientation As Orientation
    Public Property ShowFocus As Boolean
    Public Property SliderCapEnd As Drawing2D.LineCap
    Public Property SliderCapStart As Drawing2D.LineCap
    Public Property SliderColorHigh As Color
    Public Property SliderColorLow As Color
    Public Property SliderFocalPt As PointF
    Public Property SliderHighlightPt As PointF
    Public Property SliderShape As eShape
    Public Property SliderSize As Size
    Public Property SliderWidth As Integer
    Public Property TickColor As Color
    Public Property TickInterval As Integer
    Public Property TickType As eTickType
    Public Property TickWidth As Integer
    Public Property UpDownAutoWidth As Boolean
    Public Property UpDownWidth As Integer
    Public Property ValueBox As eValueBox
    Public Property ValueBoxBackColor As Color
    Public Property ValueBoxBorder As Color
    Public Property ValueBoxFont As Font
    Public Property ValueBoxFontColor As Color
    Public Property ValueBoxShape As eShape
    Public Property ValueBoxSize As Size

    ''' <summary>
    ''' Starts at zero and is only pinned to MinValue..MaxValue when Value is set.
    ''' </summary>
    Private m_Value As Integer
    ''' <summary>
    ''' Pinned to MinValue..MaxValue. A new value repaints and raises ValueChanged.
    ''' </summary>
    Public Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            ' If MinValue exceeds MaxValue, Math.Max wins and the result is MinValue. With 0..10,
            ' setting 99 stores 10. Setting the current value again neither repaints nor raises
            ' ValueChanged.
            value = Math.Max(MinValue, Math.Min(MaxValue, value))
            If value <> m_Value Then
                m_Value = value
                Invalidate()
                ' Raised after m_Value is stored, so handlers already read the new Value.
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Private Enum ePart
        None
        Track
        Thumb
        UpButton
        DownButton
    End Enum
    Private m_Hover As ePart 'the part under the pointer
    Private m_Down As ePart 'the part pressed

    Public Sub New()
        ' ResizeRedraw is needed because every length used in painting is derived from Width and
        ' Height.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint _
            Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

    Private ReadOnly Property Length() As Single
        Get
            Return If(Orientation = Orientation.Horizontal, Width, Height)
        End Get
    End Property

    Private ReadOnly Property Thick() As Single
        Get
            Return If(Orientation = Orientation.Horizontal, Height, Width)
        End Get
    End Property

    Private ReadOnly Property ButtonLength() As Single
        Get
            ' With UpDownAutoWidth each button is as long as the control is thick, which makes
            ' square buttons.
            Return If(UpDownAutoWidth, Thick, UpDownWidth)
        End Get
    End Property

    ''' <summary>
    ''' The point a along the track, from the MinValue end, and c across it, from the left or top.
    ''' </summary>
    Private Function Pt(ByVal a As Single, ByVal c As Single) As PointF
        If Orientation = Orientation.Horizontal Then Return New PointF(a, c)
        ' Vertical measures along from the bottom edge, so MaxValue lies at the top.
        Return New PointF(c, Height - a)
    End Function

    Private Function Along(ByVal p As Point) As Single
        ' Inverse of Pt for the along coordinate only.
        Return If(Orientation = Orientation.Horizontal, p.X, Height - p.Y)
    End Function

    ''' <summary>
    ''' The box from a to a + len along the track, size wide and centred across it.
    ''' </summary>
    Private Function Box(ByVal a As Single, ByVal len As Single, ByVal size As Single) As RectangleF
        ' When vertical, q lies above p, so the corners are put in order before the rectangle is
        ' built.
        Dim p As PointF = Pt(a, (Thick - size) / 2), q As PointF = Pt(a + len, (Thick + size) / 2)
        Return RectangleF.FromLTRB(Math.Min(p.X, q.X), Math.Min(p.Y, q.Y), Math.Max(p.X, q.X), Math.Max(p.Y, q.Y))
    End Function

    ''' <summary>
    ''' Where the thumb's centre stands for value v: MinValue and MaxValue put the thumb against the
    ''' buttons.
    ''' </summary>
    Private Function PosOf(ByVal v As Double) As Single
        ' a0 is the centre of a thumb lying against a button. Example: Length 200, ButtonLength
        ' 20, thumb 10 long gives a0 = 25 and a 150-long travel; with 0..10, value 4 sits at 25 +
        ' 150 × 4 / 10 = 85. Math.Max keeps the divisor at least 1 when the range is empty.
        Dim a0 As Single = ButtonLength + SliderSize.Height / 2
        Return a0 + (Length - 2 * a0) * (v - MinValue) / Math.Max(1, MaxValue - MinValue)
    End Function

    Private Function ValueAt(ByVal a As Single) As Integer
        ' Divides the offset by the distance one unit moves the thumb and rounds with CInt; in the
        ' example above, 85 gives 60 / 15 = 4. The result is not clamped here; the Value setter
        ' does that.
        Return MinValue + CInt((a - PosOf(MinValue)) / (PosOf(MinValue + 1) - PosOf(MinValue)))
    End Function

    Private Function ThumbBox() As RectangleF
        Return Box(PosOf(Value) - SliderSize.Height / 2, SliderSize.Height, SliderSize.Width)
    End Function

    Private Function PartAt(ByVal p As Point) As ePart
        Dim a As Single = Along(p)
        ' Buttons are tested before the thumb, so a thumb lying against a button still reports the
        ' button there.
        If a >= Length - ButtonLength Then Return ePart.UpButton
        If a < ButtonLength Then Return ePart.DownButton
        ' Tests both coordinates, so a press beside the thumb across the track counts as Track.
        If ThumbBox().Contains(p) Then Return ePart.Thumb
        Return ePart.Track
    End Function

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Exit Sub
        ' A thumb press changes nothing at once; m_Down keeps Thumb so OnMouseMove can drag until
        ' OnMouseUp clears it.
        m_Down = PartAt(e.Location)
        Select Case m_Down
            Case ePart.UpButton
                Value += ChangeSmall
            Case ePart.DownButton
                Value -= ChangeSmall
            Case ePart.Track
                ' Steps ChangeLarge toward the press: a press above the thumb of a vertical bar
                ' gives sign +1.
                Value += Math.Sign(Along(e.Location) - PosOf(Value)) * ChangeLarge
        End Select
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Each move while dragging sets Value from the pointer, and the setter pins positions past
        ' the ends.
        If m_Down = ePart.Thumb Then Value = ValueAt(Along(e.Location))
        Dim part As ePart = PartAt(e.Location)
        If part <> m_Hover Then
            m_Hover = part
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Cleared for any button, not just the left one that set it.
        m_Down = ePart.None
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        m_Hover = ePart.None
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim n As Single = ButtonLength, c As Single = Thick / 2, t As Single = PosOf(Value)
        Using low As New Pen(SliderColorLow, SliderWidth), high As New Pen(SliderColorHigh, SliderWidth)
            low.StartCap = SliderCapStart
            high.EndCap = SliderCapEnd
            ' The low pen runs from the down button to the thumb and the high pen from the thumb
            ' to the up button; caps go only on these outer ends.
            g.DrawLine(low, Pt(n, c), Pt(t, c))
            g.DrawLine(high, Pt(t, c), Pt(Length - n, c))
        End Using
        ' dir -1 points this arrow toward the MinValue end.
        DrawButton(g, 0, -1, ePart.DownButton)
        DrawButton(g, Length - n, 1, ePart.UpButton)
        ' Pressed colours take precedence over hover colours.
        If m_Down = ePart.Thumb Then
            FillBox(g, ThumbBox(), ColorDown, ColorDownHiLt, ColorDownBorder)
        ElseIf m_Hover = ePart.Thumb Then
            FillBox(g, ThumbBox(), ColorHover, ColorHoverHiLt, ColorHoverBorder)
        Else
            FillBox(g, ThumbBox(), ColorUp, ColorUpHiLt, ColorUpBorder)
        End If
    End Sub

    ''' <summary>
    ''' The arrow button from a along the track; its arrow points to the MaxValue end when dir is 1.
    ''' </summary>
    Private Sub DrawButton(ByVal g As Graphics, ByVal a As Single, ByVal dir As Integer, ByVal part As ePart)
        ' Here c is the full thickness, not the half used in OnPaint.
        Dim n As Single = ButtonLength, c As Single = Thick, m As Single = a + n / 2
        FillBox(g, Box(a, n, c), AButColorA, AButColorB, AButColorBorder)
        Dim arrow As Color = If(m_Down = part, ArrowColorDown, If(m_Hover = part, ArrowColorHover, ArrowColorUp))
        Using br As New SolidBrush(arrow)
            ' The tip lies a quarter button length from the middle toward dir, and the base spans
            ' the middle half of the thickness a quarter the other way; for a = 0, n = 20, dir -1
            ' the tip is at 5 along and the base at 15.
            g.FillPolygon(br, {Pt(m + dir * n / 4, c / 2), Pt(m - dir * n / 4, c / 4), Pt(m - dir * n / 4, c * 3 / 4)})
        End Using
    End Sub

    Private Sub FillBox(ByVal g As Graphics, ByVal r As RectangleF, ByVal a As Color, ByVal b As Color, ByVal border As Color)
        Using br As New Drawing2D.LinearGradientBrush(r, a, b, BrushDirection), p As New Pen(border)
            g.FillRectangle(br, r)
            ' Width and height less one keep the outline within the filled rectangle.
            g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
    End Sub

End Class
