''' <summary>
''' Sub Main と同じく swApplication を作り、図面を書いた代用品の上で Form_Draw を開く。
''' 設定と swApplication を共有するので1つずつ走らせ、各テストは SWDrawAtri の設定を消してから始める。
''' </summary>
<Collection("swApplication")>
Public Class StartTests
    Friend Const Layers As String = "layer	寸法	255	0" & vbLf & "layer	外形線	0	1" & vbLf & "layer	中心線	16711680	4" & vbLf &
        "pref	48	0.00018" & vbLf & "pref	49	0.00025" & vbLf & "pref	50	0.00035" & vbLf & "pref	51	0.0005" & vbLf &
        "pref	52	0.0007" & vbLf & "pref	53	0.001" & vbLf & "pref	54	0.0014" & vbLf & "pref	55	0.002"
    Friend Shared Screen As IO.StringWriter

    Public Sub New()
        Try
            DeleteSetting("SWDrawAtri")
        Catch ex As ArgumentException
        End Try
        Screen = New IO.StringWriter()
        Console.SetOut(Screen)
    End Sub

    '----------------------------------------------
    ' 図面を書き、Sub Main と同じく swApplication を作る
    '----------------------------------------------
    Friend Shared Sub Open(ByVal drawing As String)
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, drawing)
        Environment.SetEnvironmentVariable("SW_DRAWING", path)
        swApplication = CreateObject("SldWorks.Application")
    End Sub

    Friend Shared Function Show() As Form_Draw
        Dim f As New Form_Draw()
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub DialogListsLayersAndThicknesses()
        Open(Layers & vbLf & "item	15	Note1	寸法")
        Dim f As Form_Draw = Show()
        Assert.Equal({"寸法", "外形線", "中心線"}, f.ComboBox1.Items.Cast(Of String)())
        Assert.Equal({"デフォルト設定", "0.18mm", "0.25mm", "0.35mm", "0.5mm", "0.7mm", "1mm", "1.4mm", "2mm"}, f.ComboBox3.Items.Cast(Of String)())
        f.Close()
    End Sub
End Class
