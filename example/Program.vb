' The host's part: a form with the map filling it and a MapNavControl at its left, joined to it.
Module Program
    <STAThread()> _
    Sub Main()
        Dim form As New Form With {.Text = "MapNav example", .ClientSize = New Size(400, 300)}
        Dim map As New AxMapWinGIS.AxMap With {.Dock = DockStyle.Fill, .NumLayers = 1}
        Dim ext As New MapWinGIS.Extents
        ext.SetBounds(0, 0, 0, 1000, 1000, 0)
        map.Extents = ext

        Dim nav As New MapNav.MapNavControl With {.Dock = DockStyle.Left}
        nav.MaxWidth = 1000
        nav.MaxHeight = 1000
        nav.SliderStepSizeX = 50
        nav.SliderStepSizeY = 50
        nav.MapControl = map

        form.Controls.Add(map)
        form.Controls.Add(nav)
        Application.Run(form)
    End Sub
End Module
