' SolidWorks の相互運用アセンブリ (SolidWorks.Interop.sldworks) の代用品。CAD 本体ではない。
' 作成時に環境変数 SW_DRAWING のテキスト図面を読み込み、選択要素への変更を標準出力 (画面の代わり) に1行ずつ書く。
Namespace SolidWorks.Interop.sldworks
    <ProgId("SldWorks.Application")>
    Public Class SldWorks
        Public ReadOnly Property ActiveDoc As Object

        Public Sub New()
            Dim path As String = Environment.GetEnvironmentVariable("SW_DRAWING")
            If path <> "" Then ActiveDoc = New Drawing(File.ReadAllLines(path))
        End Sub
    End Class

    Public Interface ModelDoc2
        Function SelectionManager() As SelectionMgr
        Function Extension() As ModelDocExtension
        Function GetLayerManager() As LayerMgr
        Function FeatureManager() As FeatureManager
        Sub ClearSelection2(All As Boolean)
    End Interface

    Public Interface DrawingDoc
        Sub SetLineColor(Color As Integer)
        Sub SetLineWidth(Weight As Integer)
        Sub SetLineStyle(Style As String)
    End Interface

    Public Interface SelectionMgr
        Function GetSelectedObjectCount2(Mark As Integer) As Integer
        Function GetSelectedObjectType3(Index As Integer, Mark As Integer) As Integer
        Function GetSelectedObject5(Index As Integer) As Object
        Function GetSelectedObject6(Index As Integer, Mark As Integer) As Object
    End Interface

    Public Interface ModelDocExtension
        Function GetUserPreferenceDoubleValueRange(UserPreferenceValue As Integer, ByRef Value As Double, ByRef Minimum As Double, ByRef Maximum As Double) As Boolean
    End Interface

    Public Interface LayerMgr
        Function GetLayerList() As Object
        Function GetLayer(Name As String) As Layer
        Function GetCurrentLayer() As String
    End Interface

    Public Interface FeatureManager
    End Interface

    Public Class Layer
        Public Name As String, Color As Integer, Style As Integer
        Public Description As String = "", Visible As Boolean = True, Width As Integer
    End Class

    Public Interface View
        Function RootDrawingComponent() As DrawingComponent
    End Interface

    ' レイヤーを持つ要素
    Public Interface DrawingComponent : Property Layer As String : End Interface
    Public Interface Annotation : Property Layer As String : End Interface
    Public Interface SketchSegment : Property Layer As String : End Interface
    Public Interface SketchPoint : Property Layer As String : End Interface
    Public Interface SketchHatch : Property Layer As String : End Interface
    Public Interface BreakLine : Property Layer As String : End Interface
    Public Interface SketchBlockInstance : Property Layer As String : End Interface
    Public Interface DetailCircle : Property Layer As String : End Interface
    Public Interface DrSection : Property Layer As String : End Interface

    ' 注記を持つ要素
    Public Interface Note : Function GetAnnotation() As Object : End Interface
    Public Interface DisplayDimension : Function GetAnnotation() As Object : End Interface
    Public Interface Gtol : Function GetAnnotation() As Object : End Interface
    Public Interface DatumTag : Function GetAnnotation() As Object : End Interface
    Public Interface DatumTargetSym : Function GetAnnotation() As Object : End Interface
    Public Interface WeldSymbol : Function GetAnnotation() As Object : End Interface
    Public Interface CThread : Function GetAnnotation() As Object : End Interface
    Public Interface SFSymbol : Function GetAnnotation() As Object : End Interface
    Public Interface CenterMark : Function GetAnnotation() As Object : End Interface
    Public Interface Centerline : Function GetAnnotation() As Object : End Interface
    Public Interface DowelSymbol : Function GetAnnotation() As Object : End Interface
    Public Interface TableAnnotation : Function GetAnnotation() As Object : End Interface

    '----------------------------------------------
    ' 図面：文書・選択・レイヤー・設定を1つで持つ
    '----------------------------------------------
    Friend Class Drawing
        Implements ModelDoc2, DrawingDoc, SelectionMgr, ModelDocExtension, LayerMgr, FeatureManager
        Private ReadOnly Layers As New List(Of Layer), Prefs As New Dictionary(Of Integer, Double), Items As New List(Of Item)
        Private Current As String = ""

        ' 行はタブ区切り、# 以降はコメント
        Public Sub New(ByVal lines As String())
            Dim f As String()
            For Each line As String In lines
                f = line.Split("#"c)(0).Split(ControlChars.Tab)
                Select Case f(0)
                    Case "layer" : Layers.Add(New Layer With {.Name = f(1), .Color = CInt(f(2)), .Style = CInt(f(3))})
                    Case "current" : Current = f(1)
                    Case "pref" : Prefs(CInt(f(1))) = Val(f(2))
                    Case "item" : Items.Add(New Item With {.Type = CInt(f(1)), .Name = f(2), .LayerName = f(3)})
                End Select
            Next
        End Sub

        Public Function SelectionManager() As SelectionMgr Implements ModelDoc2.SelectionManager
            Return Me
        End Function
        Public Function Extension() As ModelDocExtension Implements ModelDoc2.Extension
            Return Me
        End Function
        Public Function GetLayerManager() As LayerMgr Implements ModelDoc2.GetLayerManager
            Return Me
        End Function
        Public Function FeatureManager() As FeatureManager Implements ModelDoc2.FeatureManager
            Return Me
        End Function
        ''' <summary>
        ''' Every item is dropped whatever All is, and the stub cannot reselect, so later counts and
        ''' Set calls on this document see an empty selection.
        ''' </summary>
        Public Sub ClearSelection2(ByVal All As Boolean) Implements ModelDoc2.ClearSelection2
            Items.Clear()
            Console.WriteLine("selection cleared")
        End Sub

        Public Sub SetLineColor(ByVal Color As Integer) Implements DrawingDoc.SetLineColor
            Items.ForEach(Sub(it) it.Show("colour", Color))
        End Sub
        Public Sub SetLineWidth(ByVal Weight As Integer) Implements DrawingDoc.SetLineWidth
            Items.ForEach(Sub(it) it.Show("width", Weight))
        End Sub
        Public Sub SetLineStyle(ByVal Style As String) Implements DrawingDoc.SetLineStyle
            Items.ForEach(Sub(it) it.Show("style", Style))
        End Sub

        ''' <summary>
        ''' Counts every item whatever Mark is, whereas SolidWorks counts only selections carrying
        ''' that mark unless Mark is -1.
        ''' </summary>
        Public Function GetSelectedObjectCount2(ByVal Mark As Integer) As Integer Implements SelectionMgr.GetSelectedObjectCount2
            Return Items.Count
        End Function
        Public Function GetSelectedObjectType3(ByVal Index As Integer, ByVal Mark As Integer) As Integer Implements SelectionMgr.GetSelectedObjectType3
            Return Items(Index - 1).Type
        End Function
        Public Function GetSelectedObject5(ByVal Index As Integer) As Object Implements SelectionMgr.GetSelectedObject5
            Return Items(Index - 1)
        End Function
        Public Function GetSelectedObject6(ByVal Index As Integer, ByVal Mark As Integer) As Object Implements SelectionMgr.GetSelectedObject6
            Return Items(Index - 1)
        End Function

        ''' <summary>
        ''' Only Value is filled, from the pref lines; Minimum and Maximum stay as the caller passed
        ''' them, unlike SolidWorks, which also returns the allowed range.
        ''' </summary>
        Public Function GetUserPreferenceDoubleValueRange(ByVal UserPreferenceValue As Integer, ByRef Value As Double, ByRef Minimum As Double, ByRef Maximum As Double) As Boolean Implements ModelDocExtension.GetUserPreferenceDoubleValueRange
            Return Prefs.TryGetValue(UserPreferenceValue, Value)
        End Function

        Public Function GetLayerList() As Object Implements LayerMgr.GetLayerList
            Return Layers.Select(Function(l) l.Name).ToArray()
        End Function
        Public Function GetLayer(ByVal Name As String) As Layer Implements LayerMgr.GetLayer
            Return Layers.Find(Function(l) l.Name = Name)
        End Function
        Public Function GetCurrentLayer() As String Implements LayerMgr.GetCurrentLayer
            Return Current
        End Function
    End Class

    '----------------------------------------------
    ' 選択要素：どの型として取り出しても同じ1つの状態を持つ
    '----------------------------------------------
    Friend Class Item
        Implements View, DrawingComponent, Annotation, SketchSegment, SketchPoint, SketchHatch, BreakLine, SketchBlockInstance, DetailCircle, DrSection,
            Note, DisplayDimension, Gtol, DatumTag, DatumTargetSym, WeldSymbol, CThread, SFSymbol, CenterMark, Centerline, DowelSymbol, TableAnnotation
        Friend Type As Integer, Name As String, LayerName As String

        Public Property Layer As String Implements DrawingComponent.Layer, Annotation.Layer, SketchSegment.Layer, SketchPoint.Layer, SketchHatch.Layer,
                BreakLine.Layer, SketchBlockInstance.Layer, DetailCircle.Layer, DrSection.Layer
            Get
                Return LayerName
            End Get
            Set(ByVal value As String)
                LayerName = value
                Show("layer", value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the item itself rather than a separate Annotation object as SolidWorks does, so
        ''' a Layer set through the annotation prints under the selected item's own name.
        ''' </summary>
        Public Function GetAnnotation() As Object Implements Note.GetAnnotation, DisplayDimension.GetAnnotation, Gtol.GetAnnotation, DatumTag.GetAnnotation,
                DatumTargetSym.GetAnnotation, WeldSymbol.GetAnnotation, CThread.GetAnnotation, SFSymbol.GetAnnotation, CenterMark.GetAnnotation,
                Centerline.GetAnnotation, DowelSymbol.GetAnnotation, TableAnnotation.GetAnnotation
            Return Me
        End Function
        ' 詳細円・断面線の選択オブジェクトから本体を返す
        Public Function GetSpecificFeature2() As Object
            Return Me
        End Function
        ''' <summary>
        ''' The item is its own root component, so setting the component's Layer prints under the
        ''' view's name, not under a separate component as in SolidWorks.
        ''' </summary>
        Public Function RootDrawingComponent() As DrawingComponent Implements View.RootDrawingComponent
            Return Me
        End Function

        Friend Sub Show(ByVal what As String, ByVal value As Object)
            Console.WriteLine(Name & ": " & what & " = " & value.ToString())
        End Sub
    End Class
End Namespace
