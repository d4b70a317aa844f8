<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapNavControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapNavControl))
        Me.tmrZoomTool = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picJoyStick = New System.Windows.Forms.PictureBox
        Me.trkZoomTool = New MapNav.TrackBar
        Me.Panel2.SuspendLayout()
        CType(Me.picJoyStick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrZoomTool
        '
        Me.tmrZoomTool.Interval = 200
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DimGray
        Me.Panel2.BackgroundImage = Global.MapNav.My.Resources.Resources.background
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.picJoyStick)
        Me.Panel2.Controls.Add(Me.trkZoomTool)
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(33, 251)
        Me.Panel2.TabIndex = 11
        '
        'picJoyStick
        '
        Me.picJoyStick.BackColor = System.Drawing.Color.Transparent
        Me.picJoyStick.BackgroundImage = Global.MapNav.My.Resources.Resources.picJoyStick
        Me.picJoyStick.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picJoyStick.Cursor = System.Windows.Forms.Cursors.PanSouth
        Me.picJoyStick.Location = New System.Drawing.Point(1, 1)
        Me.picJoyStick.Name = "picJoyStick"
        Me.picJoyStick.Size = New System.Drawing.Size(29, 29)
        Me.picJoyStick.TabIndex = 8
        Me.picJoyStick.TabStop = False
        '
        'trkZoomTool
        '
        Me.trkZoomTool.AButColorA = System.Drawing.Color.CornflowerBlue
        Me.trkZoomTool.AButColorB = System.Drawing.Color.Lavender
        Me.trkZoomTool.AButColorBorder = System.Drawing.Color.SteelBlue
        Me.trkZoomTool.ArrowColorDown = System.Drawing.Color.GhostWhite
        Me.trkZoomTool.ArrowColorHover = System.Drawing.Color.DarkBlue
        Me.trkZoomTool.ArrowColorUp = System.Drawing.Color.LightSteelBlue
        Me.trkZoomTool.BackColor = System.Drawing.Color.Transparent
        Me.trkZoomTool.BorderColor = System.Drawing.Color.Black
        Me.trkZoomTool.BorderShow = False
        Me.trkZoomTool.BrushDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.trkZoomTool.BrushStyle = MapNav.TrackBar.eBrushStyle.Linear
        Me.trkZoomTool.ChangeLarge = 3
        Me.trkZoomTool.ChangeSmall = 1
        Me.trkZoomTool.ColorDown = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.trkZoomTool.ColorDownBorder = System.Drawing.Color.Black
        Me.trkZoomTool.ColorDownHiLt = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.trkZoomTool.ColorHover = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(97, Byte), Integer))
        Me.trkZoomTool.ColorHoverBorder = System.Drawing.Color.Black
        Me.trkZoomTool.ColorHoverHiLt = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(154, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.trkZoomTool.ColorUp = System.Drawing.Color.Gray
        Me.trkZoomTool.ColorUpBorder = System.Drawing.Color.Black
        Me.trkZoomTool.ColorUpHiLt = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.trkZoomTool.FloatValue = False
        Me.trkZoomTool.FloatValueFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.trkZoomTool.FloatValueFontColor = System.Drawing.Color.MediumBlue
        Me.trkZoomTool.Label = Nothing
        Me.trkZoomTool.LabelAlighnment = System.Drawing.StringAlignment.Near
        Me.trkZoomTool.LabelColor = System.Drawing.Color.MediumBlue
        Me.trkZoomTool.LabelFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.trkZoomTool.LabelPadding = New System.Windows.Forms.Padding(3)
        Me.trkZoomTool.LabelShow = False
        Me.trkZoomTool.Location = New System.Drawing.Point(3, 36)
        Me.trkZoomTool.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.trkZoomTool.MaxValue = 10
        Me.trkZoomTool.MinValue = 0
        Me.trkZoomTool.Name = "trkZoomTool"
        Me.trkZoomTool.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trkZoomTool.ShowFocus = False
        Me.trkZoomTool.Size = New System.Drawing.Size(25, 210)
        Me.trkZoomTool.SliderCapEnd = System.Drawing.Drawing2D.LineCap.Round
        Me.trkZoomTool.SliderCapStart = System.Drawing.Drawing2D.LineCap.Round
        Me.trkZoomTool.SliderColorHigh = System.Drawing.Color.DarkGray
        Me.trkZoomTool.SliderColorLow = System.Drawing.Color.DarkGray
        Me.trkZoomTool.SliderFocalPt = CType(resources.GetObject("trkZoomTool.SliderFocalPt"), System.Drawing.PointF)
        Me.trkZoomTool.SliderHighlightPt = CType(resources.GetObject("trkZoomTool.SliderHighlightPt"), System.Drawing.PointF)
        Me.trkZoomTool.SliderShape = MapNav.TrackBar.eShape.Rectangle
        Me.trkZoomTool.SliderSize = New System.Drawing.Size(20, 10)
        Me.trkZoomTool.SliderWidth = 1
        Me.trkZoomTool.TabIndex = 9
        Me.trkZoomTool.TickColor = System.Drawing.Color.DarkGray
        Me.trkZoomTool.TickInterval = 10
        Me.trkZoomTool.TickType = MapNav.TrackBar.eTickType.None
        Me.trkZoomTool.TickWidth = 0
        Me.trkZoomTool.UpDownAutoWidth = True
        Me.trkZoomTool.UpDownWidth = 30
        Me.trkZoomTool.Value = 0
        Me.trkZoomTool.ValueBox = MapNav.TrackBar.eValueBox.None
        Me.trkZoomTool.ValueBoxBackColor = System.Drawing.Color.White
        Me.trkZoomTool.ValueBoxBorder = System.Drawing.Color.MediumBlue
        Me.trkZoomTool.ValueBoxFont = New System.Drawing.Font("Arial", 8.25!)
        Me.trkZoomTool.ValueBoxFontColor = System.Drawing.Color.MediumBlue
        Me.trkZoomTool.ValueBoxShape = MapNav.TrackBar.eShape.Rectangle
        Me.trkZoomTool.ValueBoxSize = New System.Drawing.Size(30, 20)
        '
        'MapNavControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Name = "MapNavControl"
        Me.Size = New System.Drawing.Size(33, 251)
        Me.Panel2.ResumeLayout(False)
        CType(Me.picJoyStick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picJoyStick As System.Windows.Forms.PictureBox
    Friend WithEvents tmrZoomTool As System.Windows.Forms.Timer
    Friend WithEvents trkZoomTool As MapNav.TrackBar

End Class
