<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Sub Main と同じく CreateObject("SldWorks.Application") で swApplication を作り、テストが書いた図面を代用品に読ませる。
''' 設定と swApplication を共有するので1つずつ走らせ、各テストは SWDrawAtri の設定を消してから始める。
''' </summary>
Public MustInherit Class HostTest
    ' 3つのレイヤーと8つの線の太さ (タブ区切り)
    Protected Const Drawing As String = "layer	寸法	255	0
layer	外形線	0	1
layer	中心線	16711680	4
pref	48	0.00018
pref	49	0.00025
pref	50	0.00035
pref	51	0.0005
pref	52	0.0007
pref	53	0.001
pref	54	0.0014
pref	55	0.002
"
    ''' <summary>
    ''' One selected note (type 15) on layer 寸法.
    ''' </summary>
    Protected Const Note As String = "item	15	Note1	寸法"
    Private ReadOnly Screen As New IO.StringWriter()

    Protected Sub New()
        Try
            ' DeleteSetting raises ArgumentException when the section does not exist, as in a
            ' first run, so it is swallowed.
            DeleteSetting("SWDrawAtri")
        Catch ex As ArgumentException
        End Try
        ' Captures the stub's output for Printed; each test instance gets its own writer.
        Console.SetOut(Screen)
    End Sub

    Protected Shared Sub Open(ByVal text As String)
        ' The stub reads the file only in its constructor, so each Open writes a new file and
        ' creates a new swApplication.
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, text)
        Environment.SetEnvironmentVariable("SW_DRAWING", path)
        swApplication = CreateObject("SldWorks.Application")
    End Sub

    Protected Shared Function Show() As Form_Draw
        Dim f As New Form_Draw()
        f.Show()
        Return f
    End Function

    ' 代用品が前回から画面の代わりに書いた行
    Protected Function Printed() As String()
        Dim s As String = Screen.ToString()
        ' Clearing the buffer makes the next call return only lines written after this one.
        Screen.GetStringBuilder().Clear()
        Return s.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function
End Class
