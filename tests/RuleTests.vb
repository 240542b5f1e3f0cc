''' <summary>
''' 仕事が拠って立つ Module_SW の規則と、設定の読み込み。
''' </summary>
Public Class RuleTests
    Inherits HostTest

    <Fact>
    Public Sub CkSelectEdgeRejectsEmptyLoneSheetAndUnsupported()
        Open(Drawing)
        ' An empty selection gives 0.
        Assert.Equal(0, CkSelectEdge(swApplication))
        Open(Drawing & "item	19	Sheet1	寸法")
        ' A sheet selected on its own gives 0.
        Assert.Equal(0, CkSelectEdge(swApplication))
        ' Type -1 is in no member of swSelectType_e; it is rejected alone and also beside a
        ' supported note.
        Open(Drawing & "item	-1	Face1	寸法")
        Assert.Equal(0, CkSelectEdge(swApplication))
        Open(Drawing & Note & vbLf & "item	-1	Face1	寸法")
        Assert.Equal(0, CkSelectEdge(swApplication))
        Open(Drawing & "item	19	Sheet1	寸法" & vbLf & Note)
        ' A sheet alongside a supported note gives 1.
        Assert.Equal(1, CkSelectEdge(swApplication))
    End Sub

    <Fact>
    Public Sub DefaultStyleNeedsARealCurrentLayer()
        ' With "" the line before Note is empty, its first field matches no case, and the current
        ' layer stays "".
        For Each current As String In {"", "current	-なし-", "current	-規格に従う-"}
            Open(Drawing & current & vbLf & Note)
            ' None of these current-layer values is expected to change the style, yet the call
            ' still returns 1.
            Assert.Equal(1, SetLineStyle(swApplication, 0))
            Assert.Empty(Printed())
        Next
    End Sub

    <Fact>
    Public Sub SetDocLayerUsesTextBeforeTheComma()
        Open(Drawing & Note)
        ' Only the text before the comma is expected as the layer name.
        SetDocLayer(swApplication, "寸法, x")
        Assert.Equal({"Note1: layer = 寸法"}, Printed())
    End Sub

    <Fact>
    Public Sub ColourRoundTripAndRounding()
        Dim c As Color = Color.FromArgb(255, 5, 171, 16)
        Assert.Equal(c, GetColorObj(GetTentoSixTstr(c.A) & GetTentoSixTstr(c.R) & GetTentoSixTstr(c.G) & GetTentoSixTstr(c.B)))
        Assert.Equal(1.24, marume(1.235, 2))
    End Sub

    <Fact>
    Public Sub LayerColoursLineUpWithNames()
        Open(Drawing)
        Assert.Equal({"寸法", "外形線", "中心線"}, GetLayerName(swApplication))
        ' Colours come back as strings, in the same order as the names.
        Assert.Equal(New Object() {"255", "0", "16711680"}, GetLayersColor(swApplication))
    End Sub

    <Fact>
    Public Sub SavedLayerBeyondTheListIsIgnored()
        ' Index 3 lies past the three layers (0 to 2), so ComboBox1 is expected to stay blank
        ' while the thickness list still fills with all 9 entries.
        SaveSetting("SWDrawAtri", "setting", "SelLayer", "3")
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        Assert.Equal("", f.ComboBox1.Text)
        Assert.Equal(9, f.ComboBox3.Items.Count)
        f.Close()
    End Sub
End Class
