' Runs a SolidWorks drawing session. Main gets the application object, refuses to start unless the
' active document's selection passes CkSelectEdge, shows Form_Draw modally, then clears the
' selection. The remaining procedures take the application as a parameter and re-read ActiveDoc on
' every call, so they act on whichever document is active at that moment. They read layer names
' and colors and eight line-thickness preferences in millimetres, and they push a layer, color,
' width or line style onto the selected drawing elements. Layer colors travel as Win32 values and
' are converted with ColorTranslator.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Module Module_SW
    ''' <summary>
    ''' Assigned only by Main, before the dialog opens, so code that runs while Form_Draw is shown
    ''' can reach it; the module's own helpers ignore it and use their parameter instead.
    ''' </summary>
    Public swApplication As SldWorks

    '----------------------------------------------
    ' 起動：選択を確認してダイアログを開き、閉じたら選択を解除
    '----------------------------------------------
    Public Sub Main()
        ' CreateObject resolves the ProgID through COM and late-binds the result into the typed
        ' SldWorks field.
        swApplication = CreateObject("SldWorks.Application")
        ' A zero result covers both an empty selection and a selection containing a type that
        ' ranks below swSelEDGES, so one message serves both cases.
        If CkSelectEdge(swApplication) = 0 Then
            MsgBox("図面の要素を選択してから実行してください。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Form_Draw.ShowDialog()
        ' Runs after the dialog closes, however it was closed, so the document never keeps the
        ' selection the dialog worked on.
        SetDisSel(swApplication)
    End Sub

    '*** チェック用関数群
    Public Function CkSelectEdge(ByVal oApp As SldWorks) As Integer
        Dim i As Integer, iFlg As Integer = 0
        Dim Cnt As Integer, Type As Integer
        Dim oModel As ModelDoc2
        Dim oWk3 As SelectionMgr

        oModel = oApp.ActiveDoc
        oWk3 = oModel.SelectionManager

        ' The -1 mark argument counts every selection regardless of its mark, and the loop below
        ' reads types with the same -1.
        Cnt = oWk3.GetSelectedObjectCount2(-1) '選択オブジェクトの数
        ' Returns 1 only when at least one object is selected and every type value is at least
        ' swSelEDGES; with nothing selected the loop is skipped and iFlg stays 0.
        For i = 1 To Cnt
            Type = oWk3.GetSelectedObjectType3(i, -1)
            ' One low-ranked type anywhere in the selection rejects the whole selection at once,
            ' even if earlier items passed.
            If Type < swSelectType_e.swSelEDGES Then
                CkSelectEdge = 0 'エラー
                Exit Function
            End If
            ' A lone sheet is checked on the first pass, before iFlg is set, so it returns 0; for
            ' example Cnt=1 with a sheet returns 0, but a sheet plus one edge returns 1.
            If Cnt = 1 AndAlso Type = swSelectType_e.swSelSHEETS Then
                CkSelectEdge = iFlg
                Exit Function
            End If
            iFlg = 1
        Next
        CkSelectEdge = iFlg
    End Function

    Public Sub SetDisSel(ByVal swApp As SldWorks)
        Dim swModel As ModelDoc2
        swModel = swApp.ActiveDoc

        swModel.ClearSelection2(True)
    End Sub

    Public Function GetLineThin(ByVal swApp As SldWorks) As Double()
        Dim tvaldef As Double, tvalmin As Double, tvalmax As Double, i As Integer
        Dim dtemp(7) As Double
        Dim swModel As ModelDoc2
        Dim swExt As ModelDocExtension

        swModel = swApp.ActiveDoc
        swExt = swModel.Extension

        ' Only the default out value is kept, and the returned status and the min/max bounds are
        ' discarded. Result slot k comes from preference 48+k.
        i = swExt.GetUserPreferenceDoubleValueRange(48, tvaldef, tvalmin, tvalmax)
        ' Scales the API's metre value to millimetres and rounds to 2 places, for example 0.00035
        ' becomes 0.35.
        dtemp(0) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(49, tvaldef, tvalmin, tvalmax)
        dtemp(1) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(50, tvaldef, tvalmin, tvalmax)
        dtemp(2) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(51, tvaldef, tvalmin, tvalmax)
        dtemp(3) = marume(tvaldef * 1000, 2)

        i = swExt.GetUserPreferenceDoubleValueRange(52, tvaldef, tvalmin, tvalmax)
        dtemp(4) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(53, tvaldef, tvalmin, tvalmax)
        dtemp(5) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(54, tvaldef, tvalmin, tvalmax)
        dtemp(6) = marume(tvaldef * 1000, 2)
        i = swExt.GetUserPreferenceDoubleValueRange(55, tvaldef, tvalmin, tvalmax)
        dtemp(7) = marume(tvaldef * 1000, 2)

        GetLineThin = dtemp
    End Function

    '*** レイヤー関連ユーティリティ要素
    'レイヤー名のリストを返し…
    Function GetLayerName(ByVal oApp As SldWorks) As String()
        Dim oModel As ModelDoc2
        Dim i As Integer
        Dim oWork1 As LayerMgr
        Dim oWk1 As Object, oWk2 As Object, oWk As Object
        Dim oLayer As Layer
        Dim strName() As String

        oModel = oApp.ActiveDoc
        oWork1 = oModel.GetLayerManager
        ' The list order fixes the index of each name, and GetLayersColor walks the same list, so
        ' index i pairs a name with its color.
        oWk1 = oWork1.GetLayerList '取得したレイヤーをリストに

        For Each oWk2 In oWk1
            oLayer = oWork1.GetLayer(oWk2)
            ' The array grows one slot per layer and is first created here, so a list with no
            ' entries returns Nothing rather than an empty array.
            ReDim Preserve strName(i)
            strName(i) = oLayer.Name
            oWk = oLayer.Color '色の情報を取り出す
            oWk = oLayer.Description
            oWk = oLayer.Style
            oWk = oLayer.Visible
            oWk = oLayer.Width
            i = i + 1 '総レイヤー数
        Next

        GetLayerName = strName

    End Function

    'レイヤー一覧を色コードの配列へ
    Function GetLayersColor(ByVal oApp As SldWorks) As Object()
        Dim oModel As ModelDoc2
        Dim i As Integer
        Dim oWork1 As LayerMgr
        Dim oWk1 As Object, oWk2 As Object, oWk As Object
        Dim oLayer As Layer
        Dim strColor() As String

        oModel = oApp.ActiveDoc
        oWork1 = oModel.GetLayerManager
        oWk1 = oWork1.GetLayerList '取得したレイヤーをリストに

        For Each oWk2 In oWk1
            oLayer = oWork1.GetLayer(oWk2)
            oWk = oLayer.Color '色の情報を取り出す
            ReDim Preserve strColor(i)
            ' The numeric layer color is implicitly converted into a decimal string in the String
            ' array. The String() is returned as Object() through array covariance.
            strColor(i) = oWk
            i = i + 1 '総レイヤー数
        Next

        GetLayersColor = strColor
    End Function

    '文字列のコードをカラーオブジェクトに
    Public Function GetColorObj(ByVal strcolor As String) As Object
        Dim Col As Object, lcol As Integer
        Dim strC As String
        strC = LCase(strcolor)
        ' Treats the text as hexadecimal, so "ff0000" becomes 16711680.
        lcol = Val("&H" & strC)

        ' FromArgb takes the alpha byte from the top 8 bits, which is 0 for a six-digit string;
        ' 16711680 gives A=0, R=255, G=0, B=0.
        Col = System.Drawing.Color.FromArgb(lcol)

        GetColorObj = Col
    End Function

    '呼び出すレイヤーの色を取り出し色オブジェクトへ
    Public Function GetLayerColor(ByVal oApp As SldWorks, ByVal name As String) As Object
        Dim oModel As ModelDoc2
        Dim oWork1 As LayerMgr
        Dim oWk As Object
        Dim oLayer As Layer
        Dim oColor As Object

        oModel = oApp.ActiveDoc
        oWork1 = oModel.GetLayerManager

        oLayer = oWork1.GetLayer(name)
        oWk = oLayer.Color '色の情報を取り出す

        ' FromWin32 reads the value as 0x00BBGGRR, so a layer color of 255 comes back as pure red.
        oColor = System.Drawing.ColorTranslator.FromWin32(oWk)
        GetLayerColor = oColor
    End Function

    '選択図面要素を指定レイヤー名に変更
    Public Sub SetDocLayer(ByVal oApp As SldWorks, ByVal strLayer As String)
        Dim i As Integer, SelCnt As Integer, Type As Integer
        Dim oModel As ModelDoc2, oDraw As DrawingDoc, oWk3 As SelectionMgr
        Dim feat As FeatureManager, oView As View, oWk As Object
        Dim oDim As DisplayDimension, oNote As Note
        Dim oSection As DrSection, oCircle As DetailCircle, oGTol As Gtol
        Dim oDTag As DatumTag, oWeld As WeldSymbol, oBreak As BreakLine
        Dim oCTLine As Centerline, oCTMark As CenterMark, oSketch As Annotation
        Dim oSFSym As SFSymbol, oCTread As CThread, oHatch As SketchHatch
        Dim oInst As SketchBlockInstance, oTable As TableAnnotation
        Dim oPoint As SketchPoint, oSketchSeg As SketchSegment, oRefComp As DrawingComponent
        Dim oDSym As DowelSymbol, oDTSym As DatumTargetSym

        Dim sStrOut() As String
        ' Only the first comma-separated field is used, trimmed; "Dims, 3" applies layer "Dims".
        sStrOut = Split(strLayer, ",", -1)
        strLayer = Trim(sStrOut(0))

        oModel = oApp.ActiveDoc
        oDraw = oModel
        oWk3 = oModel.SelectionManager
        feat = oModel.FeatureManager

        'オブジェクト選択オブジェクト
        SelCnt = oWk3.GetSelectedObjectCount2(-1) '選択オブジェクトの数
        ' Dispatches on the selection type. Annotation-style items set the layer on their
        ' Annotation, sketch entities and hatches are set directly, detail circles and section
        ' lines go through GetSpecificFeature2, and views go through their root drawing component.
        ' Cases with no statements, and Case Else, leave those selections unchanged.
        For i = 1 To SelCnt
            Type = oWk3.GetSelectedObjectType3(i, -1)
            Select Case Type
                Case swSelectType_e.swSelDRAWINGVIEWS : oView = oWk3.GetSelectedObject5(i) : oRefComp = oView.RootDrawingComponent : SetLayerName(oRefComp, strLayer)
                Case swSelectType_e.swSelEDGES
                Case swSelectType_e.swSelFACES
                Case 139
                Case swSelectType_e.swSelCTHREADS : oCTread = oWk3.GetSelectedObject6(i, -1) : oSketch = oCTread.GetAnnotation : SetLayerName(oSketch, strLayer) '注釈関係
                Case swSelectType_e.swSelCOMPONENTS
                Case swSelectType_e.swSelNOTES : oNote = oWk3.GetSelectedObject6(i, -1) : oSketch = oNote.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelSFSYMBOLS : oSFSym = oWk3.GetSelectedObject6(i, -1) : oSketch = oSFSym.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelWELDS : oWeld = oWk3.GetSelectedObject6(i, -1) : oSketch = oWeld.GetAnnotation : SetLayerName(oSketch, strLayer)
                ' Bound late through Object, so the GetAnnotation call is resolved at run time.
                Case 122 : oWk = oWk3.GetSelectedObject6(i, -1) : oSketch = oWk.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelGTOLS : oGTol = oWk3.GetSelectedObject6(i, -1) : oSketch = oGTol.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelDATUMTAGS : oDTag = oWk3.GetSelectedObject6(i, -1) : oSketch = oDTag.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelDTMTARGS : oDTSym = oWk3.GetSelectedObject6(i, -1) : oSketch = oDTSym.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelDIMENSIONS : oDim = oWk3.GetSelectedObject6(i, -1) : oSketch = oDim.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelCENTERMARKSYMS : oCTMark = oWk3.GetSelectedObject6(i, -1) : oSketch = oCTMark.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelCENTERLINES : oCTLine = oWk3.GetSelectedObject6(i, -1) : oSketch = oCTLine.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case 84 : oWk = oWk3.GetSelectedObject6(i, -1) : oSketch = oWk.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelDOWELSYMS : oDSym = oWk3.GetSelectedObject6(i, -1) : oSketch = oDSym.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case swSelectType_e.swSelSKETCHSEGS : oSketchSeg = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oSketchSeg, strLayer)
                Case swSelectType_e.swSelEXTSKETCHSEGS : oSketchSeg = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oSketchSeg, strLayer)
                Case swSelectType_e.swSelSKETCHPOINTS : oPoint = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oPoint, strLayer)
                Case swSelectType_e.swSelSKETCHHATCH : oHatch = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oHatch, strLayer)
                Case swSelectType_e.swSelBREAKLINES : oBreak = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oBreak, strLayer)
                Case swSelectType_e.swSelDETAILCIRCLES : oWk = oWk3.GetSelectedObject6(i, -1) : oCircle = oWk.GetSpecificFeature2 : SetLayerName(oCircle, strLayer)
                Case swSelectType_e.swSelSECTIONLINES : oWk = oWk3.GetSelectedObject6(i, -1) : oSection = oWk.GetSpecificFeature2 : SetLayerName(oSection, strLayer)
                Case swSelectType_e.swSelSUBSKETCHINST : oInst = oWk3.GetSelectedObject6(i, -1) : SetLayerName(oInst, strLayer)
                Case swSelectType_e.swSelANNOTATIONTABLES : oTable = oWk3.GetSelectedObject6(i, -1) : oSketch = oTable.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case 113 : oTable = oWk3.GetSelectedObject6(i, -1) : oSketch = oTable.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case 116 : oTable = oWk3.GetSelectedObject6(i, -1) : oSketch = oTable.GetAnnotation : SetLayerName(oSketch, strLayer)
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Sets Layer late-bound on any object and swallows every exception. An item that rejects the
    ''' assignment therefore does not stop the loop in SetDocLayer.
    ''' </summary>
    Public Sub SetLayerName(ByVal oObj As Object, ByVal name As String)
        Dim s As String
        Try
            oObj.Layer = name
        Catch ex As Exception
            s = ex.ToString()
        End Try
    End Sub
    Public Sub SetDocColor(ByVal oApp As SldWorks, ByVal ocolor As Object)
        Dim oModel As ModelDoc2
        Dim oDraw As DrawingDoc
        Dim s As String

        oModel = oApp.ActiveDoc
        oDraw = oModel
        Try
            ' ToWin32 packs the color as 0x00BBGGRR before the API call; ocolor is late-bound as a
            ' Color, and any failure is swallowed.
            oDraw.SetLineColor(System.Drawing.ColorTranslator.ToWin32(ocolor))
        Catch ex As Exception
            s = ex.ToString()
        End Try
    End Sub

    '指定要素の色をデフォに
    Public Sub SetDefColor(ByVal oApp As SldWorks)
        Dim oModel As ModelDoc2
        Dim oDraw As DrawingDoc
        Dim s As String

        oModel = oApp.ActiveDoc
        oDraw = oModel

        Try '一旦オートでセットし色を読み込ます
            ' Sends -1 instead of a converted color.
            oDraw.SetLineColor(-1)
        Catch ex As Exception
            s = ex.ToString()
        End Try
    End Sub

    Public Sub SetLineThick(ByVal oApp As SldWorks, ByVal iThin As Integer)
        Dim oModel As ModelDoc2
        Dim oDraw As DrawingDoc, s As String
        Dim Weight As Integer

        oModel = oApp.ActiveDoc
        oDraw = oModel

        '線の太さを取得
        Select Case iThin
            Case 0 : Weight = 9
            Case 1 : Weight = 0
            Case 2 : Weight = 1
            Case 3 : Weight = 2
            Case 4 : Weight = 3
            Case 5 : Weight = 4
            Case 6 : Weight = 5
            Case 7 : Weight = 6
            Case 8 : Weight = 7
        End Select
        Try
            oDraw.SetLineWidth(Weight)

        Catch ex As Exception
            s = ex.ToString()
        End Try
    End Sub

    '*** レイヤー関連ユーティリティ要素
    '線のスタイルを設定する
    Public Function SetLineStyle(ByVal oApp As SldWorks, ByVal iType As Integer) As Integer
        Dim oModel As ModelDoc2, s As String
        Dim i As Integer, x As Integer = 0

        Dim oWork1 As LayerMgr
        Dim oLayer As Layer

        Dim oDraw As DrawingDoc

        Dim strLine As String = ""

        oModel = oApp.ActiveDoc
        oDraw = oModel
        Select Case iType
            Case 0 '#スタイルを既定に。
                oWork1 = oModel.GetLayerManager '現在の選択レイヤーの種類を調査
                s = oWork1.GetCurrentLayer
                If s = "" Or s = "-なし-" Or s = "-規格に従う-" Then
                    x = 1
                    Return x
                End If
                ' Style 0 restores the current layer's own style by mapping its numeric Style
                ' through GetLineStyleName.
                oLayer = oWork1.GetLayer(s)
                i = oLayer.Style
                strLine = GetLineStyleName(i)

            ' Cases 1 to 7 give the same name as GetLineStyleName(iType - 1), for example iType 3
            ' gives "PHANTOM" = GetLineStyleName(2). An iType outside 0 to 7 leaves strLine empty
            ' and still makes the call.
            Case 1 '#実線
                strLine = "CONTINUOUS" '奈通しですかね?
            Case 2 '#隠れ線
                strLine = "HIDDEN"
            Case 3 '#一点鎖線
                strLine = "PHANTOM"
            Case 4 '#破線
                strLine = "CHAIN"
            Case 5 '#中心線
                strLine = "CENTER" '中心線
            Case 6 '#想像線 dashdot
                strLine = "STITCH"
            Case 7 '#一点破線
                strLine = "CHAIN_THICK"
        End Select
        Try
            oDraw.SetLineStyle(strLine)
        Catch ex As Exception
            ' The exception text is kept only in a local and then discarded.
            strLine = ex.ToString()
        End Try
        Return x
    End Function
    '*** スタイル名称を返す
    Function GetLineStyleName(ByVal n As Integer) As String
        Dim s As String = ""
        ' Codes outside 0 to 7 return the empty string.
        Select Case n
            Case 0 : s = "CONTINUOUS" '奈通しですかね?
            Case 1 : s = "HIDDEN"
            Case 2 : s = "PHANTOM"
            Case 3 : s = "CHAIN"
            Case 4 : s = "CENTER"
            Case 5 : s = "STITCH"
            Case 6 : s = "CHAIN_THICK"
            Case 7 : s = "DEFAULT"
        End Select

        GetLineStyleName = s
    End Function

    '*** 数値を16進(2桁)に変換し戻す
    Public Function GetTentoSixTstr(ByVal n As Integer) As String
        Dim s As String = "", s1 As Integer, su As Integer
        ' Integer division gives the high digit and Mod gives the low one, for example 200 gives
        ' 12 and 8, so "C8". Only 0 to 255 yields two digits; outside that range a Select with no
        ' matching case adds nothing.
        s1 = n \ 16
        su = n Mod 16
        '上位アルファベット検出
        Select Case s1
            Case 0 To 9 : s = s1.ToString
            Case 10 : s = "A"
            Case 11 : s = "B"
            Case 12 : s = "C"
            Case 13 : s = "D"
            Case 14 : s = "E"
            Case 15 : s = "F"
        End Select
        '下位アルファベット検出
        Select Case su
            Case 0 To 9 : s = s & su.ToString
            Case 10 : s = s & "A"
            Case 11 : s = s & "B"
            Case 12 : s = s & "C"
            Case 13 : s = s & "D"
            Case 14 : s = s & "E"
            Case 15 : s = s & "F"
        End Select

        GetTentoSixTstr = s
    End Function

    Public Function marume(ByVal A As Double, ByVal I As Integer) As Double
        Dim gaisu As Double, dTemp As Double
        gaisu = 10 ^ I
        dTemp = Int(A * gaisu + 0.5) / gaisu
        marume = dTemp
    End Function
End Module
