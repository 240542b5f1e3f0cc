''' <summary>
''' Form_Draw の仕事を、利用者と同じくコントロールを操作しボタンを押して確かめる。
''' </summary>
Public Class DialogTests
    Inherits HostTest

    <Fact>
    Public Sub StartListsLayersAndThicknesses()
        ' Drawing plus one selected note on layer 寸法.
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        ' Names are expected in the order of the layer lines in Drawing.
        Assert.Equal({"寸法", "外形線", "中心線"}, f.ComboBox1.Items.Cast(Of String)())
        ' Each expected thickness after the default entry is one of the pref values 48 to 55 in
        ' Drawing multiplied by 1000, e.g. 0.00018 to 0.18mm.
        Assert.Equal({"デフォルト設定", "0.18mm", "0.25mm", "0.35mm", "0.5mm", "0.7mm", "1mm", "1.4mm", "2mm"}, f.ComboBox3.Items.Cast(Of String)())
        f.Close()
    End Sub

    <Fact>
    Public Sub ApplyLayerToAllButEdges()
        ' Seven selected items of different types; only Edge1 has type 1 (swSelEDGES), and it is
        ' the one item missing from the expected output.
        Open(Drawing & "item	15	Note1	寸法
item	14	D1	寸法
item	12	View1	寸法
item	10	Line1	寸法
item	17	Circle1	寸法
item	113	Table1	寸法
item	1	Edge1	寸法")
        Dim f As Form_Draw = Show()
        ' Going by what each test expects, CheckBox1 to CheckBox4 switch layer, colour, thickness
        ' and style, so clearing the other three here leaves only layer lines.
        f.CheckBox2.Checked = False : f.CheckBox3.Checked = False : f.CheckBox4.Checked = False
        ' Index 2 is 中心線, the third layer in Drawing.
        f.ComboBox1.SelectedIndex = 2
        f.Button2.PerformClick()
        Assert.Equal({"Note1: layer = 中心線", "D1: layer = 中心線", "View1: layer = 中心線", "Line1: layer = 中心線",
                      "Circle1: layer = 中心線", "Table1: layer = 中心線"}, Printed())
        ' Apply is expected to close and dispose the dialog.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub ApplyColourSavedOrDefault()
        ' The saved string is A, R, G, B in hex, as in ColourRoundTripAndRounding; the expected
        ' 16711680 is &HFF0000, with the blue byte FF high and the red byte 00 low.
        SaveSetting("SWDrawAtri", "setting", "objColor", "FF0000FF")
        SaveSetting("SWDrawAtri", "setting", "CkBoxColorDef", "False")
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        f.CheckBox1.Checked = False : f.CheckBox3.Checked = False : f.CheckBox4.Checked = False
        f.Button2.PerformClick()
        Assert.Equal({"Note1: colour = 16711680"}, Printed())

        f = Show()
        ' The default colour check box is expected to send -1.
        f.CheckBox5.Checked = True
        f.Button2.PerformClick()
        Assert.Equal({"Note1: colour = -1"}, Printed())

        ' デフォルト設定で開いても、外せば保存済みのカスタム色に戻る
        f = Show()
        f.CheckBox5.Checked = False
        f.Button2.PerformClick()
        Assert.Equal({"Note1: colour = 16711680"}, Printed())
    End Sub

    <Fact>
    Public Sub ApplyThickness()
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        f.CheckBox1.Checked = False : f.CheckBox2.Checked = False : f.CheckBox4.Checked = False
        f.ComboBox3.SelectedIndex = 0
        f.Button2.PerformClick()
        ' The default thickness entry is expected to send 9, while index 3 (0.35mm) below sends 2.
        Assert.Equal({"Note1: width = 9"}, Printed())

        f = Show()
        f.ComboBox3.SelectedIndex = 3
        f.Button2.PerformClick()
        Assert.Equal({"Note1: width = 2"}, Printed())
    End Sub

    <Fact>
    Public Sub ApplyStyleChosenOrFromCurrentLayer()
        Open(Drawing & "current	中心線" & vbLf & Note)
        Dim f As Form_Draw = Show()
        f.CheckBox1.Checked = False : f.CheckBox2.Checked = False : f.CheckBox3.Checked = False
        ' Typed text, not a list index, is expected to map to HIDDEN.
        f.ComboBox4.Text = "破線"
        f.Button2.PerformClick()
        Assert.Equal({"Note1: style = HIDDEN"}, Printed())

        f = Show()
        ' Index 0 takes the style of the current layer 中心線, whose style field in Drawing is 4, and
        ' the expected result is CENTER.
        f.ComboBox4.SelectedIndex = 0
        f.Button2.PerformClick()
        Assert.Equal({"Note1: style = CENTER"}, Printed())
    End Sub

    <Fact>
    Public Sub ChoicesAreRestoredByTheNextDialog()
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        f.ComboBox3.SelectedIndex = 5
        f.ComboBox4.SelectedIndex = 3
        f.CheckBox1.Checked = False
        ' The dialog is closed without Apply, yet the next dialog is expected to restore these
        ' choices.
        f.Close()

        f = Show()
        Assert.Equal(5, f.ComboBox3.SelectedIndex)
        Assert.Equal(3, f.ComboBox4.SelectedIndex)
        Assert.False(f.CheckBox1.Checked)
        f.Close()
    End Sub

    <Fact>
    Public Sub CloseChangesNothing()
        Open(Drawing & Note)
        Dim f As Form_Draw = Show()
        ' Button1 closes the dialog without sending anything to the drawing.
        f.Button1.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Empty(Printed())
    End Sub
End Class
