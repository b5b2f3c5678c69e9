' Assigns drawing layers to the components shown in the active SolidWorks drawing, one layer per
' distinct component key. The run button checks the active document, reads the application's major
' revision number to decide which view types each pass handles, and walks the views. Each root
' component's children go to LayerChange, either one level deep or at every depth through the
' recursive GetCompChild. LayerChange reduces a component name to a key and looks it up in the
' shared CPNA table, whose used count is HI. It creates the layer the first time a key is seen,
' then sets the component's layer by the chosen naming option.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices
Partial Friend Class FrmLayer
    Inherits System.Windows.Forms.Form
    Private StrNoH As String                    '頭表文字列
    Public swDoc As ModelDoc2               'モデルオブジェクト
    Public swDraw As DrawingDoc             '図面オブジェクト
    Public LayerMax As Short                'レイヤーの数
    ''' <summary>
    ''' Next free slot in CPNA and the count of keys stored so far; LayerChange searches slots 0 to
    ''' HI and appends new keys at HI.
    ''' </summary>
    Public HI As Short
    ''' <summary>
    ''' Late-bound table of component keys; a key's index J gives its layer number J + 1 when layers
    ''' are named by number.
    ''' </summary>
    Public CPNA As Object
    ''' <summary>
    ''' Layer manager of the drawing being processed; it must be fetched again after the drawing is
    ''' reopened, because it belongs to the old document object.
    ''' </summary>
    Public pLayerMgr As Object
    ''' <summary>
    ''' Shared form returned by DefInstance; set by the constructor only while DefInstance is
    ''' creating it, or when this form type declares the assembly's entry point.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FrmLayer
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' While DefInstance builds the form, m_InitializingDefInstance makes the new object register
    ''' itself. Otherwise it registers only as the startup form. The empty Catch absorbs the failure
    ''' when EntryPoint is Nothing, as in a library with no entry point.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'スタートアップ フォームのとき既定のインスタンスにする
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates a fresh form when none exists or the last one was disposed, so callers always get a
    ''' usable instance.
    ''' </summary>
    Public Shared Property DefInstance() As FrmLayer
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New FrmLayer()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As FrmLayer)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub Cmd_実行_Click(sender As System.Object, e As System.EventArgs) Handles Cmd_実行.Click

        Dim I As Integer
        Dim errors As Long
        Dim warnings As Long
        Dim K As Object
        ' Each run gets a fresh table of 1001 name slots, 0 to 1000. The table and its count HI are kept over
        ' the two passes below, so that a name seen in the first pass keeps its layer number in the second.
        CPNA = New Object(1000) {}
        ' Checked before SolidWorks is touched: naming layers by attribute needs a custom property
        ' name, and a blank or space-only entry stops the run.
        If OptL3.Checked Then
            If Trim(TZokusei.Text) = "" Then
                K = MsgBox("属性項目名が入力されていません", MsgBoxStyle.OkOnly, "エラー")
                Exit Sub
            End If
        End If
        g_Hensu.swApplication.UserControl = True
        '=======================================================
        '図面の取得
        '=======================================================
        'モデルの取得
        swDoc = g_Hensu.swApplication.ActiveDoc
        'モデルないとき中止
        If (swDoc Is Nothing) Then
            K = MsgBox("対象図面がありません", MsgBoxStyle.OkOnly, "エラー")
            Exit Sub
        End If
        '違うモデル（図面以外のモデル）なら抜け
        If swDoc.GetType <> (swDocumentTypes_e.swDocDRAWING) Then
            swDoc = Nothing
            Exit Sub
        End If
        Dim SWRev As String
        Dim P As Integer
        SWRev = g_Hensu.swApplication.RevisionNumber
        P = InStr(SWRev, ".")
        Dim SWOpt11 As Integer  'sw2007に対応
        ' Takes the text before the first "." as the major revision; a revision string starting
        ' "16." yields 16 and selects the first branch below.
        SWOpt11 = Int(CDbl(Strings.Left(SWRev, P - 1)))
        ' From here on, failing COM calls do not stop the run; execution continues with the next
        ' statement.
        On Error Resume Next
        swDraw = swDoc
        Dim swView As View
        Dim swComp As DrawingComponent
        Dim swCompt As DrawingComponent
        Dim SaveNam As Boolean
        Dim SpriteID As Boolean
        Dim ERR As Long
        Dim ERRW As Long
        swView = swDraw.GetFirstView
        pLayerMgr = swDraw.GetLayerManager
        '=======================================================
        'コンポーネント図面のときlay付け
        '=======================================================
        SaveNam = False
        ' For revision 16 this first pass handles only section and detail views; projected,
        ' standard and named views wait for the second pass below.
        If SWOpt11 = 16 Then '2007以前
            While Not swView Is Nothing
                If (swView.Type = swDrawingViewTypes_e.swDrawingSectionView) Or (swView.Type = swDrawingViewTypes_e.swDrawingDetailView) Then
                    swView.LoadModel()
                    '===2007以前
                    swComp = swView.RootDrawingComponent '図面のコンポーネント
                    If Not swComp Is Nothing Then  '子コンポーネントのとき
                        If (swComp.GetChildrenCount > 0) Then  '子コンポーネントのとき
                            ' With OptS1 only the root's direct children are layered; otherwise
                            ' GetCompChild walks every level beneath the root.
                            If OptS1.Checked Then  '副コンポーネント図すべて
                                Dim vChildComp As Object
                                For Each vChildComp In swComp.GetChildren
                                    swCompt = vChildComp
                                    LayerChange(swCompt)
                                Next
                            Else
                                GetCompChild(swComp, 1)
                            End If
                        Else
                            ' A root with no children is layered itself.
                            LayerChange(swComp)
                        End If
                    End If

                End If
                swView = swView.GetNextView
            End While
        Else
            '2017以降
            While Not swView Is Nothing
                ' For other revisions, projected, standard and named views are layered now; a
                ' section or detail view only raises SaveNam so it can be handled after reopening.
                If (swView.Type = swDrawingViewTypes_e.swDrawingProjectedView) Or _
   (swView.Type = swDrawingViewTypes_e.swDrawingStandardView) Or _
   (swView.Type = swDrawingViewTypes_e.swDrawingNamedView) Then
                    swView.LoadModel()
                    swComp = swView.RootDrawingComponent '図面のルートコンポーネント
                    If Not swComp Is Nothing Then  '子コンポーネントのとき
                        If (swComp.GetChildrenCount > 0) Then  '子コンポーネントがあるとき
                            If OptS1.Checked Then  '副コンポーネント図すべて
                                Dim vChildComp As Object
                                For Each vChildComp In swComp.GetChildren
                                    swCompt = vChildComp
                                    LayerChange(swCompt)
                                Next
                            Else
                                GetCompChild(swComp, 1)
                            End If
                        Else
                            LayerChange(swComp)
                        End If
                    End If
                    '旧アセンブリのとき
                ElseIf (swView.Type = swDrawingViewTypes_e.swDrawingSectionView) Or (swView.Type = swDrawingViewTypes_e.swDrawingDetailView) Then
                    SaveNam = True
                End If
                swView = swView.GetNextView
            End While
            Dim strFileName As String = swDoc.GetPathName
            '==========================================
            ' 図面ファイルを開き直す
            '==========================================
            If SaveNam = True Then
                ' Saves silently, closes by title and reopens the same path as a drawing; errors
                ' and warnings receive the open call's codes. The second pass then works on the
                ' reopened document.
                swDoc.Save2(True)
                g_Hensu.swApplication.CloseDoc(swDoc.GetTitle())
                swDoc = g_Hensu.swApplication.OpenDoc6(strFileName, (swDocumentTypes_e.swDocDRAWING), _
                                    0, "", errors, warnings)
            End If
        End If

        On Error Resume Next
        ' Rebinds the drawing, first view and layer manager, since the references from the first
        ' pass may belong to the closed document.
        swDraw = swDoc
        swView = swDraw.GetFirstView
        pLayerMgr = swDraw.GetLayerManager
        ' For revision 16 the second pass sets each view to greyed hidden-line display and layers
        ' the top-level model views, then rebuilds.
        If SWOpt11 = 16 Then '2007以前
            While Not swView Is Nothing
                '3Dビューの移動
                SpriteID = swView.SetDisplayMode3(False, _
     swDisplayMode_e.swHIDDEN_GREYED, _
     False, _
     True)
                '図面の最上位望遠鏡モデル
                If (swView.Type = swDrawingViewTypes_e.swDrawingProjectedView) Or _
   (swView.Type = swDrawingViewTypes_e.swDrawingStandardView) Or _
   (swView.Type = swDrawingViewTypes_e.swDrawingNamedView) Then
                    swView.LoadModel()
                    swComp = swView.RootDrawingComponent '図面のルートコンポーネント
                    If Not swComp Is Nothing Then  '子コンポーネントのとき
                        If (swComp.GetChildrenCount > 0) Then  '子コンポーネントのとき
                            If OptS1.Checked Then  '副コンポーネント図すべて
                                Dim vChildComp As Object
                                For Each vChildComp In swComp.GetChildren
                                    swCompt = vChildComp
                                    LayerChange(swCompt)
                                Next
                            Else
                                GetCompChild(swComp, 1)
                            End If
                            '副コンポーネントの移動
                        Else
                            LayerChange(swComp)
                        End If
                        '子コンポーネントのないモデルの移動
                    End If
                End If
                swView = swView.GetNextView
            End While
            swDraw.EditRebuild()
        Else
            '2017以降
            If SaveNam = True Then
                While Not swView Is Nothing
                    '3Dビューの移動
                    SpriteID = swView.SetDisplayMode3(False, _
       swDisplayMode_e.swHIDDEN_GREYED, _
       False, _
       True)
                    '図面の最上位望遠鏡モデル
                    If (swView.Type = swDrawingViewTypes_e.swDrawingSectionView) Or (swView.Type = swDrawingViewTypes_e.swDrawingDetailView) Then
                        swView.LoadModel()
                        swComp = swView.RootDrawingComponent '図面のコンポーネント
                        If Not swComp Is Nothing Then  '子コンポーネントのとき
                            If (swComp.GetChildrenCount > 0) Then  '子コンポーネントのとき
                                If OptS1.Checked Then  '副コンポーネント図すべて
                                    Dim vChildComp As Object
                                    For Each vChildComp In swComp.GetChildren
                                        swCompt = vChildComp
                                        LayerChange(swCompt)
                                    Next
                                Else
                                    GetCompChild(swComp, 1)
                                End If
                            Else
                                LayerChange(swComp)
                            End If
                        End If

                    End If
                    swView = swView.GetNextView
                End While
                swDraw.EditRebuild()
                swDoc.Save2(True)
            End If
        End If

        ' Drops every COM reference held by the form before it closes.
        swCompt = Nothing
        swComp = Nothing
        pLayerMgr = Nothing
        swView = Nothing
        swDraw = Nothing
        swDoc = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' Depth-first: each child is layered, then its own children are visited before the next
    ''' sibling, so every descendant of Comp is reached. Level is passed one higher on each call.
    ''' </summary>
    Public Sub GetCompChild(ByVal Comp As Object, ByRef Level As Integer)
        Dim swChildComp As DrawingComponent
        Dim vChildComp As Object
        Dim swCompt As DrawingComponent
        Dim I As Integer
        Dim MaxI As Integer

        Dim ChildComp() As DrawingComponent

        On Error Resume Next
        vChildComp = Comp.GetChildren
        MaxI = UBound(vChildComp)
        ' An empty child array has upper bound -1 and ends this branch.
        If MaxI < 0 Then Exit Sub
        For I = 0 To MaxI
            swCompt = vChildComp(I)
            LayerChange(swCompt)
            GetCompChild(vChildComp(I), Level + 1)
        Next
    End Sub
    ''' <summary>
    ''' Gives one drawing component a layer. The key is the name after the last "/", and with OptD1
    ''' also before the last "-", so "A-1/BOLT-2" and "A-1/BOLT-3" both become "BOLT" and share a
    ''' layer.
    ''' </summary>
    Public Sub LayerChange(ByVal swDrawComp As DrawingComponent)
        Dim LayerName As String = ""    '新レイヤー名
        Dim I As Short, HitFlg As Short
        Dim XNo As Boolean
        Dim J As Short
        Dim StrNoH As String                '頭表文字列
        Dim swComp As Component2 'アセンブリのコンポーネント
        Dim swModel As ModelDoc2            'モデルオブジェクト

        ' With OptS2, components whose file path ends in SLDASM (assemblies) are left unchanged,
        ' so only the other components get layers.
        If OptS2.Checked = True Then
            swComp = swDrawComp.Component  'Componentオブジェクト取得
            If StrConv(Strings.Right(swComp.GetPathName, 6), VbStrConv.Uppercase) = "SLDASM" Then
                swComp = Nothing
                Exit Sub
            End If
            swComp = Nothing
        End If
        If OptL3.Checked Then
            swComp = swDrawComp.Component  'Componentオブジェクト取得
            swModel = swComp.GetModelDoc   'Modeldocオブジェクト取得
            LayerName = ""
            ' An empty configuration name reads the general custom property named in TZokusei from
            ' the component's model.
            LayerName = swModel.CustomInfo2("", TZokusei.Text)
        End If
        HitFlg = 0
        If OptD1.Checked Then
            J = InStrRev(swDrawComp.Name, "/")
            If J > 0 Then
                StrNoH = Strings.Right(swDrawComp.Name, Len(swDrawComp.Name) - J)
            Else
                StrNoH = swDrawComp.Name
            End If

            J = InStrRev(StrNoH, "-")
            If J > 0 Then
                StrNoH = Strings.Left(StrNoH, J - 1)
            End If
            ' When the model has no value for that property, the key itself becomes the layer
            ' name.
            If OptL3.Checked = True And LayerName = "" Then LayerName = StrNoH
            ' Linear search over the keys; J keeps the matching index for the layer assignment
            ' below.
            For I = 0 To HI
                If CPNA(I) = StrNoH Then
                    J = I
                    HitFlg = 1
                    Exit For
                End If
            Next
            If HitFlg = 0 Then
                CPNA(HI) = StrNoH
                If OptL1.Checked Then
                    ' Str puts a leading space before positive numbers, which Trim removes: HI = 2
                    ' gives "Layer3".
                    XNo = pLayerMgr.AddLayer(("Layer" & Trim(Str(HI + 1))), "", 0, 0, 0)
                ElseIf OptL2.Checked Then
                    XNo = pLayerMgr.AddLayer(CPNA(HI), "", 0, 0, 0)
                Else
                    XNo = pLayerMgr.AddLayer(LayerName, "", 0, 0, 0)
                End If
                J = HI
                HI = HI + 1
            Else
                ' Under OptD1 the layer for a matched key is requested again each time a matching
                ' component is met.
                If OptL1.Checked Then
                    XNo = pLayerMgr.AddLayer(("Layer" & Trim(Str(J + 1))), "", 0, 0, 0)
                ElseIf OptL2.Checked Then
                    XNo = pLayerMgr.AddLayer(CPNA(J), "", 0, 0, 0)
                Else
                    XNo = pLayerMgr.AddLayer(LayerName, "", 0, 0, 0)
                End If
            End If
        Else
            J = InStrRev(swDrawComp.Name, "/")
            If J > 0 Then
                StrNoH = Strings.Right(swDrawComp.Name, Len(swDrawComp.Name) - J)
            Else
                StrNoH = swDrawComp.Name
            End If
            If OptL3.Checked = True And LayerName = "" Then LayerName = StrNoH
            HitFlg = 0
            ' Same lookup without cutting at "-", so each instance suffix makes its own key; a
            ' matched key adds no layer here.
            For I = 0 To HI
                If CPNA(I) = StrNoH Then
                    J = I
                    HitFlg = 1
                    Exit For
                End If
            Next
            If HitFlg = 0 Then
                CPNA(HI) = StrNoH
                If OptL1.Checked Then
                    XNo = pLayerMgr.AddLayer(("Layer" & Trim(Str(HI + 1))), "", 0, 0, 0)
                ElseIf OptL2.Checked Then
                    XNo = pLayerMgr.AddLayer(CPNA(HI), "", 0, 0, 0)
                Else
                    XNo = pLayerMgr.AddLayer(LayerName, "", 0, 0, 0)
                End If

                J = HI
                HI = HI + 1
            End If
        End If

        ' J is either the matched slot or the slot just filled, so equal keys always get the same
        ' "Layer" number or name.
        If OptL1.Checked Then
            swDrawComp.Layer = ("Layer" & Trim(Str(J + 1)))
        ElseIf OptL2.Checked Then
            swDrawComp.Layer = CPNA(J)
        Else
            swDrawComp.Layer = LayerName
        End If
        If OptL3.Checked = True Then
            swModel = Nothing
            swComp = Nothing
        End If
    End Sub

    Private Sub Cmd_中止_Click(sender As System.Object, e As System.EventArgs) Handles Cmd_中止.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Naming by attribute forces the "-"-stripping key mode and locks the other choice, so
    ''' instances of one model share the attribute's layer.
    ''' </summary>
    Private Sub OptL3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OptL3.CheckedChanged
        If OptL3.Checked = True Then
            OptD1.Checked = True
            OptD2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Numbered or name-based layers allow either key mode again.
    ''' </summary>
    Private Sub OptL1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OptL1.CheckedChanged
        If OptL1.Checked = True Then
            OptD2.Enabled = True
        End If
    End Sub

    Private Sub OptL2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles OptL2.CheckedChanged
        If OptL2.Checked = True Then
            OptD2.Enabled = True
        End If
    End Sub
End Class
