Imports System.Drawing
Imports System.Windows.Forms
Imports GMap.NET.MapProviders
Imports WfpGMapCore
Imports Xunit

Public Class ucGMapTests

    <Fact>
    Public Sub PickingAMapAndALayerInTheControl_ChangesTheProvider()
        Using frm As New Form With {.ClientSize = New Size(500, 300)}, uc As New ucGMap With {.Dock = DockStyle.Fill}
            frm.Controls.Add(uc)
            frm.Show()
            uc.InitMapLayerProvider(New List(Of MapType) From {New MapType("Kataster", CustomWMSLayerProvider1.Instance)})
            Dim changed As New List(Of String)
            AddHandler uc.Map_ProviderChanged, Sub(mp) changed.Add(mp.MapTag)

            ' The user picks the second map of the combo box.
            Dim combo As ComboBox = uc.Controls.OfType(Of ComboBox).Single()
            combo.SelectedIndex = 1
            Assert.Equal({"OpenTopoMapProvider"}, changed)
            Assert.Same(GMapProviders.OpenTopoMap, uc.Map.MapProvider)

            ' ... then ticks the layer in the layers button's menu: it is shown over the map.
            Dim layerButton As Button = uc.Controls.OfType(Of Button).Single()
            Assert.True(layerButton.Visible)
            layerButton.PerformClick()
            layerButton.ContextMenuStrip.Items(0).PerformClick()
            layerButton.ContextMenuStrip.Close()
            Assert.Equal({"OpenTopoMapProvider", "CustomWMSLayerProvider1"}, uc.Map.MapProvider.Overlays.Select(Function(p) p.MapTag))

            ' A stored tag chooses the map again; an unknown one keeps the current map.
            uc.SetMapProvider("OpenStreetMapProvider")
            uc.SetMapProvider("NoSuchProvider")
            Assert.Equal({"OpenTopoMapProvider", "OpenStreetMapProvider"}, changed)
            Assert.Equal({"OpenStreetMapProvider", "CustomWMSLayerProvider1"}, uc.Map.MapProvider.Overlays.Select(Function(p) p.MapTag))
        End Using
    End Sub

End Class
