''' <summary>
''' Dialog for changing the layer, colour, line thickness and line style of the current selection in
''' a drawing in one step, with every choice remembered in the per-user VB settings store under
''' "SWDrawAtri"/"setting". Load fills the combo boxes from the drawing (layer names, thickness
''' values) and restores the saved selections and checkboxes, then sets flagLoad. Until flagLoad is
''' set, the change handlers skip saving, so restoring values does not write them back. The apply
''' button passes the checked attributes to helper routines, all with the shared swApplication.
''' CheckBox5 switches the swatch between the chosen layer's colour and the custom colour kept in
''' ColorDialog1.
''' </summary>
Public Class Form_Draw
    ''' <summary>
    ''' Stays 0 while Load is running and becomes 1 only at its end; every change handler tests it,
    ''' so selections made by Load itself are neither saved nor validated.
    ''' </summary>
    Private flagLoad As Integer 'ロード完了状態
    Private layerCount As Integer '図面レイヤー数
    '----------------------------------------------
    ' フォームロード：
    '----------------------------------------------
    Private Sub Form_Draw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Left untyped so it can take the result of either GetColorObj or GetLayerColor before
        ' being assigned to a Color property.
        Dim setColor
        ' Replaced by the array from GetLineThin below; indexes 0 to 7 are read, so that array
        ' must hold at least eight values.
        Dim thin(7) As Double
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        Dim regValue As String
        Dim LayerNameArray As String()
        Dim index As Integer
        Dim layerCount As Integer
        Dim str1 As String
        '
        Me.Text = "図面属性一括変更"
        Label1.Text = "注意事項「モデルエッジは対象外です」"

        '----------------------------------------------
        ' windowの状態など
        '----------------------------------------------
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        '----------------------------------------------
        ' 図面レイヤー設定
        '----------------------------------------------
        '初期化
        LayerNameArray = GetLayerName(swApplication)
        ' When GetLayerName returns Nothing the layer list stays empty and ComboBox1.Text stays
        ' blank, which later makes CheckBox5 refuse the default-colour mode.
        If Not LayerNameArray Is Nothing Then
            ComboBox1.Items.Clear()
            layerCount = LayerNameArray.Length
            For index = 0 To layerCount - 1
                ComboBox1.Items.Add(LayerNameArray(index))
            Next
            '読み込み処理
            regKeyName = "SelLayer"
            regValue = GetSetting(regName, "setting", regKeyName, "")
            ' With no saved entry the first layer is shown; a saved index at or past the item
            ' count, such as "5" with three layers, leaves the text as it is.
            If regValue = "" Then
                ComboBox1.Text = ComboBox1.Items(0)
            ElseIf Val(regValue) < ComboBox1.Items.Count Then
                ComboBox1.Text = ComboBox1.Items(Val(regValue))
            End If
        End If
        regKeyName = "CkBoxLayer"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        ' Only the exact string "False" unchecks the box, so an absent entry ("") leaves it
        ' checked on first run; the other checkbox settings below follow the same rule.
        If regValue = "False" Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        '----------------------------------------------
        ' 図面色設定
        '----------------------------------------------
        '読み込み処理
        regKeyName = "CkBoxColorDef"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        ' CkBoxColorDef decides what the swatch shows: the saved custom colour when it is "False",
        ' otherwise the colour of the layer shown in ComboBox1.
        If regValue = "False" Then
            '
            regKeyName = "objColor"
            str1 = GetSetting(regName, "setting", regKeyName, "")
            If str1 <> "" Then
                setColor = GetColorObj(str1)
                ColorDialog1.Color = setColor
                PictureBox1.BackColor = ColorDialog1.Color
            End If

            ' Set before flagLoad is 1, so CheckBox5_CheckedChanged neither checks the layer name
            ' nor saves the value here.
            CheckBox5.Checked = False
        Else
            'デフォルト設定を外した時のため、保存済みのカスタム色を ColorDialog1 に読み込む
            regKeyName = "objColor"
            str1 = GetSetting(regName, "setting", regKeyName, "")
            If str1 <> "" Then ColorDialog1.Color = GetColorObj(str1)
            '図面の選択されてるレイヤーの色を取得
            str1 = ComboBox1.Text
            ' Uses the layer text restored above, so this section must stay after the layer
            ' section.
            If str1 <> "" Then
                setColor = GetLayerColor(swApplication, str1)
                PictureBox1.BackColor = setColor
            End If
            CheckBox5.Checked = True
        End If
        regKeyName = "CkBoxColor"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        If regValue = "False" Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If

        '----------------------------------------------
        ' 図面太さ設定
        '----------------------------------------------
        ComboBox3.Items.Add("デフォルト設定")
        ' Item 0 is the default entry and items 1 to 8 are thin(0) to thin(7), so a combo index is
        ' one more than its thin index.
        thin = GetLineThin(swApplication)
        ComboBox3.Items.Add(thin(0).ToString + "mm")
        ComboBox3.Items.Add(thin(1).ToString + "mm")
        ComboBox3.Items.Add(thin(2).ToString + "mm")
        ComboBox3.Items.Add(thin(3).ToString + "mm")
        ComboBox3.Items.Add(thin(4).ToString + "mm")
        ComboBox3.Items.Add(thin(5).ToString + "mm")
        ComboBox3.Items.Add(thin(6).ToString + "mm")
        ComboBox3.Items.Add(thin(7).ToString + "mm")
        ' Nine items, so the whole list is shown without scrolling.
        ComboBox3.MaxDropDownItems = 9
        '読み込み処理
        regKeyName = "SelThin"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        If regValue = "" Then
            ComboBox3.Text = ComboBox3.Items(0)
        Else
            ' The saved value is the SelectedIndex stored by ComboBox3_SelectedIndexChanged and is
            ' used directly as the item index.
            ComboBox3.Text = ComboBox3.Items(Val(regValue))
        End If
        regKeyName = "CkBoxThin"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        If regValue = "False" Then
            CheckBox3.Checked = False
        Else
            CheckBox3.Checked = True
        End If

        '----------------------------------------------
        ' 図面線種
        '----------------------------------------------
        ComboBox4.Items.Add("デフォルト設定")
        ' The order of these entries fixes the index that SetLineStyle gets, with 0 meaning the
        ' default entry.
        ComboBox4.Items.Add("実線")
        ComboBox4.Items.Add("破線")
        ComboBox4.Items.Add("2点鎖線")
        ComboBox4.Items.Add("鎖線")
        ComboBox4.Items.Add("1点鎖線(中心線)")
        ComboBox4.Items.Add("点線")
        ComboBox4.Items.Add("細/太鎖線(切断面)")
        '読み込み処理
        regKeyName = "SelType"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        If regValue = "" Then
            ComboBox4.Text = ComboBox4.Items(0)
        Else
            ComboBox4.Text = ComboBox4.Items(Val(regValue))
        End If
        regKeyName = "CkBoxType"
        regValue = GetSetting(regName, "setting", regKeyName, "")
        If regValue = "False" Then
            CheckBox4.Checked = False
        Else
            CheckBox4.Checked = True
        End If

        ' From here on, the change handlers save every user change straight away.
        flagLoad = 1
    End Sub

    '----------------------------------------------
    ' 閉じるボタン：
    '----------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    '----------------------------------------------
    ' 属性適用ボタン：
    '----------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Layer As String
        Dim ColorObj
        Dim Thin As Integer
        Dim Type As Integer
        Dim functionVal As Integer

        ' 「属性適用」、「画面が閉じる」連続クリックにより
        ' 満足に動作しなくなるのを回避する
        Me.Enabled = False

        'レイヤー設定
        If CheckBox1.Checked Then
            ' Text is used rather than SelectedIndex, so whatever name is shown is passed to
            ' SetDocLayer.
            Layer = ComboBox1.Text
            SetDocLayer(swApplication, Layer)
        End If
        '色設定
        If CheckBox2.Checked Then
            ' The swatch colour is only sent when CheckBox5 is off; with it on, SetDefColor is
            ' called and the swatch is ignored.
            ColorObj = PictureBox1.BackColor
            If CheckBox5.Checked = False Then
                SetDocColor(swApplication, ColorObj)
            Else
                SetDefColor(swApplication)
            End If
        End If
        '太さ設定
        If CheckBox3.Checked Then
            ' The combo index goes straight to SetLineThick: picking the item built from thin(2)
            ' gives 3, and picking the default entry gives 0.
            Thin = ComboBox3.SelectedIndex
            SetLineThick(swApplication, Thin)
        End If
        '線種設定
        If CheckBox4.Checked Then
            Type = ComboBox4.SelectedIndex
            functionVal = SetLineStyle(swApplication, Type)
            ' A nonzero result, as the message says, means the default style was asked for while
            ' the active layer is "none" or "per standard".
            If functionVal <> 0 Then
                MsgBox("線の種類を「デフォルト設定」にする場合は、" & vbNewLine & _
                         "アクティブレイヤを「なし」「規格に従う」以外にして下さい。", _
                          MsgBoxStyle.Exclamation, Me.Text)
                ' The layer, colour and thickness steps above have already run, and the form stays
                ' open so the user can change the active layer and apply again.
                Me.Enabled = True
                Exit Sub
            End If
        End If
        ' 連続クリック回避 end
        Me.Enabled = True

        ' Reached only when every checked step has run without the line-style refusal.
        Me.Close()
    End Sub

    '----------------------------------------------
    ' 色の変更ボタン：
    '----------------------------------------------
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim ret As Integer
        Dim result
        Dim setColor As Color
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        '
        ret = ColorDialog1.ShowDialog()
        ' Cancel leaves the swatch, CheckBox5 and the saved colour as they were.
        If ret <> DialogResult.OK Then Exit Sub
        result = ColorDialog1.Color
        PictureBox1.BackColor = result
        ' Since flagLoad is 1, this fires CheckBox5_CheckedChanged, which saves CkBoxColorDef as
        ' "False" and sets the swatch to the same dialog colour.
        CheckBox5.Checked = False
        ' The saved string joins the GetTentoSixTstr results for alpha, red, green and blue in
        ' that order; Load turns it back into a colour with GetColorObj.
        setColor = result
        '次の変更に向けたデータ仮保存
        regValue = GetTentoSixTstr(setColor.A) + GetTentoSixTstr(setColor.R) + GetTentoSixTstr(setColor.G) + GetTentoSixTstr(setColor.B)
        regKeyName = "objColor"
        ' Saved at once, even without applying, so the custom colour is available the next time
        ' the form loads.
        SaveSetting(regName, "setting", regKeyName, regValue)
    End Sub

    '----------------------------------------------
    ' レイヤー切替：
    '----------------------------------------------
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim getLayer As Object
        Dim num As Integer
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        '
        If flagLoad = 1 Then
            'レイヤー名取得
            regValue = ComboBox1.Text
            'レイヤー色取得
            getLayer = GetLayerColor(swApplication, regValue)
            'レイヤー色としてPictureBox1に色適用
            '（ただし、色のカスタムが指定されている場合、上書きされない）
            PictureBox1.BackColor = getLayer
            ' The layer colour is set first and then replaced by the custom colour when default
            ' mode is off, so the swatch always follows CheckBox5.
            If CheckBox5.Checked = False Then
                getLayer = ColorDialog1.Color
                PictureBox1.BackColor = getLayer
                regValue = "False"
            End If

            'レジストリ保存
            num = ComboBox1.SelectedIndex
            ' The index is saved, not the name, so Load restores by position; if the drawing's
            ' layer list changes, the same index can point to another layer.
            regValue = num.ToString
            regKeyName = "SelLayer"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' 太さ切替：
    '----------------------------------------------
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim num As Integer
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        '
        If flagLoad = 1 Then
            'レジストリ保存
            num = ComboBox3.SelectedIndex
            ' As with SelLayer, the index is stored, and Load uses it to pick ComboBox3.Items.
            regValue = num.ToString
            regKeyName = "SelThin"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' 線種切替：
    '----------------------------------------------
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Dim num As Integer
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        '
        If flagLoad = 1 Then
            'レジストリ保存
            num = ComboBox4.SelectedIndex
            ' Read back at load as the ComboBox4 item index.
            regValue = num.ToString
            regKeyName = "SelType"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' チェック1：レジストリ保存
    '----------------------------------------------
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        '
        If flagLoad = 1 Then
            'レジストリ保存 
            If CheckBox1.Checked = True Then
                ' Saved as the literal "True"/"False" strings that Load compares against.
                regValue = "True"
            Else
                regValue = "False"
            End If
            regKeyName = "CkBoxLayer"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' チェック2：レジストリ保存
    '----------------------------------------------
    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        Dim getLayer As Object
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        Dim regStr As String
        '
        If flagLoad = 1 Then
            ' Turning default mode on needs a real layer to take the colour from; turning it off
            ' restores the custom colour from ColorDialog1.
            If CheckBox5.Checked = True Then
                regValue = ComboBox1.Text
                regStr = "「デフォルト設定」を指定する場合は、「レイヤー」にレイヤー名を設定してください。"
                '空文字
                If regValue = "" Then
                    ' Both this check and the next show the same message: the layer text must be
                    ' non-empty and must exactly match a listed layer.
                    MsgBox(regStr, MsgBoxStyle.Exclamation, Me.Text)
                    ' Unchecking here fires this handler again through the Else branch, which
                    ' restores the custom colour and saves "False" before this call returns.
                    CheckBox5.Checked = False
                    Exit Sub
                End If
                '候補に存在しない場合
                If ComboBox1.FindStringExact(regValue) = -1 Then
                    MsgBox(regStr, MsgBoxStyle.Exclamation, Me.Text)
                    CheckBox5.Checked = False
                    Exit Sub
                End If
                'レイヤー色取得
                getLayer = GetLayerColor(swApplication, regValue)
                'レイヤー色としてPictureBox1に色適用
                PictureBox1.BackColor = getLayer
                'レジストリ保存用文字列
                regValue = "True"
            Else
                ' ColorDialog1 still holds the last custom colour picked or loaded, so unchecking
                ' brings it back into the swatch.
                getLayer = ColorDialog1.Color
                PictureBox1.BackColor = getLayer
                regValue = "False"
            End If
            regKeyName = "CkBoxColorDef"
            ' Load reads this key to pick which colour the swatch shows when the form opens.
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' チェック3：レジストリ保存
    '----------------------------------------------
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        If flagLoad = 1 Then
            ' Saved as "True"/"False"; at load, any value other than "False" keeps the colour step
            ' enabled.
            If CheckBox2.Checked = True Then
                regValue = "True"
            Else
                regValue = "False"
            End If
            regKeyName = "CkBoxColor"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' チェック4：レジストリ保存
    '----------------------------------------------
    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        If flagLoad = 1 Then
            ' Same pattern for the thickness step, read back through CkBoxThin.
            If CheckBox3.Checked = True Then
                regValue = "True"
            Else
                regValue = "False"
            End If
            regKeyName = "CkBoxThin"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub

    '----------------------------------------------
    ' チェック5：レジストリ保存
    '----------------------------------------------
    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        Dim regValue As String
        Dim regName As String = "SWDrawAtri"
        Dim regKeyName As String
        If flagLoad = 1 Then
            ' Same pattern for the line-style step, read back through CkBoxType.
            If CheckBox4.Checked = True Then
                regValue = "True"
            Else
                regValue = "False"
            End If
            regKeyName = "CkBoxType"
            SaveSetting(regName, "setting", regKeyName, regValue)
        End If
    End Sub
End Class
