' Splits the configurations of the active SolidWorks part into separate part files, using a form
' with a checkable configuration tree and property grids. On load it connects through
' SW_Connection and fills tvConfig through Main_Renamed. It also copies document-level and
' per-configuration custom properties into fgUserDefProp and fgConfigPropM. Clicking a node
' selects it as the target for an output name, stored after "→ " in the node label, and for
' property moves that set column 4 of fgConfigPropM. cmdExecute checks the folder and the output
' names, unlocks the model, then walks the checked nodes, tallying results in shared log fields,
' and locks the model again; closing the form unlocks it.
Option Strict Off
Option Explicit On
Imports SolidWorks.Interop.sldworks

Partial Friend Class frmMainC
	Inherits System.Windows.Forms.Form

	Dim StrNoH As String
	
	Dim folderBrowserDialog1 As FolderBrowserDialog
	Dim openFileDialog1 As OpenFileDialog
    Private mainMenu1 As MainMenu
    Private fileMenuItem As MenuItem

    Dim openFileName As String
    Dim folderName As String
	
	'ログファイル用
	Dim LogFileName As String
	
	Public ModelObj As ModelDoc2
	Public swSelMgr As SelectionMgr
	
	'エラー表示用　ファイルは=false
	Dim ErrSW As Boolean
	
    ''' <summary>
    ''' Default instance returned by DefInstance; the constructor registers itself here while
    ''' m_InitializingDefInstance is True.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMainC
    Private Shared m_InitializingDefInstance As Boolean
    Dim pr_bDrag As Object
    Dim pr_obDragNode As Object
    Dim pr_bDblClick As Object
    ''' <summary>
    ''' Set on load to the Name of the first root node.
    ''' </summary>
    Public PU_ROOT_KEY As Object
    Dim bRootNodeCheck As Boolean
    Dim bret2 As Boolean
    Dim NextCell As Short
    ''' <summary>
    ''' Level of the node last clicked in tvConfig, 0 for a root node; cmdModify branches on it.
    ''' </summary>
    Dim pr_NodeCounter As Short
    Dim varNameUpdate As Object
    ''' <summary>
    ''' Output name typed while a root node was selected; starts as "" on load and is put back into
    ''' txtOutputFilename when a root node is clicked.
    ''' </summary>
    Dim varRoot As Object
    Dim varNodeChanged() As Object
    Public varNodeName(500) As String
    ''' <summary>
    ''' Holds 501 x 3 x 501 x 4 = 3,012,012 Object slots per form instance.
    ''' </summary>
    Dim varPropMatrix(500, 2, 500, 3) As Object


    ''' <summary>
    ''' Node last clicked in tvConfig; cmdModify rewrites its label.
    ''' </summary>
    Private HzNode As TreeNode      '修正　TreeView用に追記
	
	
	''' <summary>
	''' Output file names joined with two spaces, one list per outcome, with matching counts below;
	''' cmdExecute clears them before each run and shows them in its final message.
	''' </summary>
	Dim txtLog_Output As String
	Dim txtLog_Update As String
	Dim txtLog_sendoff As String
	Dim txtLog_noCheck As String
	
	Dim intLog_noCheck As Short
	Dim intLog_Output As Short
	Dim intLog_Update As Short
	Dim intLog_sendoff As Short
	
	''' <summary>
	''' False at the start of each run; set True after the first overwrite prompt so that
	''' Nodechiledcheck2 does not ask again.
	''' </summary>
	Dim boolAll As Boolean
	
	''' <summary>
	''' The first instance becomes the default instance if it is built from DefInstance, or if this
	''' form's type declares the assembly entry point; any error in that check is ignored.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	
	
	
	''' <summary>
	''' Creates a new form when none exists or the stored one is disposed, so code that uses
	''' DefInstance after Close gets a fresh, unloaded form.
	''' </summary>
	Public Shared Property DefInstance() As frmMainC
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMainC()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMainC)
			m_vb6FormDefInstance = Value
		End Set
	End Property


    Private Sub frmMainC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim ss As Object
		Dim i As Short
		Dim Hzs As String
		Dim node As TreeNode
		Dim NewCat As String
        Dim varName As String
		Dim NewCatvar As Boolean
		
		On Error GoTo ErrorHandler
		
		'ConModDisp の呼び出し
		NewCat = ""
		NewCatvar = False
		' An empty name with False is passed to ConModDisp before the tree is built.
		Call ConModDisp(NewCat, NewCatvar)
		
		bRootNodeCheck = True
		node = Nothing
		tvConfig.Nodes.Clear()
		
		tvConfig.ImageList = ImageList1
		
		'solidworksアプリケーションをオープンにする
		SW_Connection.Start(ModelObj, swSelMgr)
		' Main_Renamed receives node ByRef; if it comes back Nothing, the form closes before any
		' grid or summary field is read.
		Call Main_Renamed(node, tvConfig, varNameUpdate)
		
		If node Is Nothing Then
			Me.Close()
			Exit Sub
		End If
		
		varRoot = ""
		tvConfig.CheckBoxes = True
		tvConfig.LabelEdit = False
		' The tree must have at least one root node here, or the error handler reports the
		' failure.
		PU_ROOT_KEY = tvConfig.Nodes(0).Name
		bRootNodeCheck = False
		
		' Both readers return values that are stored but not checked; they fill fgUserDefProp and
		' fgConfigPropM from the model.
		bret2 = ReadConfig1(ModelObj)
		
		bret2 = ReadConfig2(ModelObj)
		
		'構成判定
		Hzs = ""
		varPropMatrix(1, 0, 0, 0) = Hzs
		
        ' One flag per tree node, filled from index 1 to Nodes.Count; index 0 stays unset.
        ReDim varNodeChanged(tvConfig.Nodes.Count)
        For i = 1 To tvConfig.Nodes.Count
            varNodeChanged(i) = False
        Next

        ' SummaryInfo indices 0 to 4 go to title, subject, author, keyword and comment, written
        ' through DefInstance.
        With DefInstance
		    .txtTitle.Text = ModelObj.SummaryInfo(0)
            .txtSubject.Text = ModelObj.SummaryInfo(1)
		    .txtAuthor.Text = ModelObj.SummaryInfo(2)
		    .txtKeyword.Text = ModelObj.SummaryInfo(3)
		    .txtComment.Text = ModelObj.SummaryInfo(4)
        End With

		On Error GoTo 0
		Exit Sub
' Any error in loading shows its description and source, then leaves the form open in whatever
' state it reached.
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
	
	''' <summary>
	''' Runs the split after a Yes/No confirmation and several checks, each of which ends the run
	''' with a message; then walks the checked nodes and reports counts per outcome.
	''' </summary>
	Private Sub cmdExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecute.Click
        Dim varFolderName As String
        Dim varFILES As String

		Dim msgBoxRes As Short
		Dim boolRet As Boolean
		Dim NodeNameAll As Object
		Dim varMoveNodeName As Object
        Dim ModelObj As ModelDoc2
		Dim SldType As Object
        Dim aryName() As String
        Dim node As TreeNode
		
		On Error GoTo ErrorHandler
		
		' The log fields are shared with Nodechiledcheck2, which appends to them during the walk,
		' so they must be cleared before it starts.
		txtLog_Output = ""
		txtLog_Update = ""
		txtLog_sendoff = ""
		txtLog_noCheck = ""
		intLog_noCheck = 0
        intLog_Output = 0
        intLog_Update = 0
        intLog_sendoff = 0
		
		msgBoxRes = MsgBox("分解を行います。よろしいですか？", MsgBoxStyle.YesNo, "コンフィギュレーション分解の確認")
		
		If msgBoxRes = MsgBoxResult.No Then
			Exit Sub
		End If
		
        Dim i As Short
		
		If Trim(txtOutFolder.Text) = "" Then
			MsgBox("出力フォルダが指定されていません。" & vbCr & vbCr & "実行処理を中止します。", MsgBoxStyle.Exclamation, "フォルダ指定の注意")
			Exit Sub
		End If
		
		' Dir with the Directory attribute returns "" when the path does not exist, which stops
		' the run.
		varFolderName = Dir(txtOutFolder.Text, FileAttribute.Directory)
		If varFolderName = "" Then
			MsgBox("指定されたフォルダは存在しません。" & vbCr & "もう一度、参照から選びなおしてください。" & vbCr & vbCr & "実行処理を中止します。", MsgBoxStyle.Exclamation, "フォルダ指定の注意")
			Exit Sub
		Else
		End If
		
		'設計テーブルがあるファイルは処理しない
        ModelObj = swApplication.ActiveDoc

        Dim DT As DesignTable = Nothing
		
		boolRet = False
		' The local ModelObj hides the form field; both here and after the walk it is read fresh
		' from the active document.
		boolRet = ModelObj.Extension.HasDesignTable
		
		If boolRet Then
			MsgBox("設計テーブルがあるファイルは対象外のため処理できません。", MsgBoxStyle.Exclamation, "設計テーブルの確認")
			Exit Sub
		End If

        '出力ファイル名のチェック
        If fncCfgNameCheck(tvConfig.Nodes.Item(0), IO.Path.GetFileName(ModelObj.GetPathName), aryName) = False Then
            '元の部品ファイル名と同名コンフィギュレーション
            MessageBox.Show("元の部品ファイル名と同名のコンフィギュレーションは分解できません。" & vbCrLf & _
                "出力ファイル名を変更して実行してください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End If

        ' aryName holds one output file name per checked node; a HashSet drops repeats, so a
        ' shorter set means two nodes map to the same file, e.g. 3 names with 2 distinct stops the
        ' run. Unlike the check against the model file name, this one is case-sensitive.
        If aryName IsNot Nothing Then
            Dim dicNames As New HashSet(Of String)
            Dim name As String

            For Each fileName As String In aryName
                dicNames.Add(fileName)
            Next

            If aryName.Length > dicNames.Count Then
                '同名コンフィギュレーション→分解した出力に同名ファイル複数
                MessageBox.Show("同名の出力ファイル名が存在するため分解できません。" & vbCrLf & _
                "出力ファイル名を変更して実行してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
               
                Exit Sub
            End If
        End If

        ' The document is unlocked for the walk; boolAll = False makes the first existing file in
        ' this run prompt again.
        ModelObj.UnLock()
        boolAll = False
        SW_Connection.I_UWSW = 0
        ' The walk starts from the children of the first root node; the root itself is not
        ' exported.
        Nodechiledcheck2(tvConfig.Nodes(0))

        swApplication.Visible = True
        ' ActiveDoc is read again before locking, rather than reusing the reference taken before
        ' the walk.
        ModelObj = swApplication.ActiveDoc
        ModelObj.Lock()
		
		'　出力ログ
		If intLog_Output = 0 And intLog_Update = 0 And intLog_sendoff = 0 Then
			MsgBox("チェックが付いていません", MsgBoxStyle.OkOnly, "確認")
		Else
			MsgBox("コンフィギュレーションの分解が完了しました。" & vbCr & vbCr & "新規出力" & intLog_Output & "件:" & txtLog_Output & vbCr & "上書きコピー" & intLog_Update & "件:" & txtLog_Update & vbCr & "未出力" & intLog_sendoff & "件:" & txtLog_sendoff & vbCr & "未チェック" & intLog_noCheck & "件:" & txtLog_noCheck, MsgBoxStyle.OkOnly, "コンフィギュレーション分解完了")
		End If
		
		Me.Visible = True
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Sub

    ''' <summary>
    ''' Recursively collects the output file names of checked nodes into strOutFileNames and returns
    ''' False at the first one equal to ModelDocName, ignoring case. The array is grown in place and
    ''' shared across recursion levels.
    ''' </summary>
    Private Function fncCfgNameCheck(ByVal node1 As System.Windows.Forms.TreeNode, _
                                     ByVal ModelDocName As String, _
                                     Optional ByRef strOutFileNames() As String = Nothing) As Boolean

        'ModelDocName  部品ドキュメント名
        'strOutFileNames  出力予定コンフィギュレーション ファイル名配列
        'Function 同名が1つあればFalse、無ければTrue

        On Error Resume Next

        Dim i As Integer
        Dim intCuntMode As Integer
        Dim tmpNodeText As String
        Dim tmpNodeName As String
        Dim tmpNodeNameSkt As String
        Dim j As Integer
        '２015.1.19
        Dim intOld As Integer = 0
        Dim intLast As Integer = 0

        If strOutFileNames Is Nothing = False Then
            ' When the caller passes an array that already has names, new names are appended after
            ' its last element.
            intOld = UBound(strOutFileNames) + 1
        End If

        'チェックを判定していく
        With node1
            intLast = .GetNodeCount(False) - 1
            For j = 0 To intLast

                ' Labels look like "Cfg1[Part] → NewName": the text before "[" is the
                ' configuration name, and after "→" the code skips the arrow and one space. For
                ' that 20-character label "→" is at position 12, and Right(text, 20-12-1) gives
                ' "NewName", so the output is "NewName.sldprt". Without an arrow it is
                ' "Cfg1.sldprt".
                intCuntMode = InStr(node1.Nodes(j).Text, "[")

                tmpNodeName = Strings.Left(node1.Nodes(j).Text, intCuntMode - 1)
                tmpNodeText = Strings.Right(node1.Nodes(j).Text, Len(node1.Nodes(j).Text) - intCuntMode)

                intCuntMode = InStr(node1.Nodes(j).Text, "→")

                If intCuntMode > 0 Then
                    tmpNodeNameSkt = Strings.Right(.Nodes(j).Text, Len(.Nodes(j).Text) - intCuntMode - 1) & ".sldprt"
                Else
                    'tmpNodeName(Configuration名).sldprt
                    tmpNodeNameSkt = tmpNodeName & ".sldprt"
                End If

                If .Nodes(j).Checked = True Then
                    ' Matching the model's own file name ends the whole check at once; names
                    ' collected so far stay in the array.
                    If ModelDocName.ToUpper = tmpNodeNameSkt.ToUpper Then
                        '元の部品ドキュメント名と同名のコンフィギュレーション分解不可
                        Return False
                    Else
                        ' Each checked name extends the array by one slot, so after three names
                        ' UBound is 2 and intOld is 3.
                        ReDim Preserve strOutFileNames(intOld) '既存の値を維持したまま要素数を変更
                        strOutFileNames(intOld) = tmpNodeNameSkt '出力ファイル名決定
                        intOld = intOld + 1 '要素を追加するので　インデックス番号に1を足す
                    End If
                End If

                ' GetNodeCount(True) counts all descendants, so this is non-zero exactly when the
                ' child has children of its own.
                If node1.Nodes(j).GetNodeCount(True) > 0 Then 'チェック子があれば
                    '再帰
                    If fncCfgNameCheck(node1.Nodes(j), ModelDocName, strOutFileNames) = False Then
                        Return False
                    Else
                        ' The recursive call may have appended names, so the next free index is
                        ' taken again from the array's upper bound.
                        intOld = UBound(strOutFileNames) + 1
                    End If
                End If
            Next j
        End With

         Return True '同名1個もなし
    End Function

    ''' <summary>
    ''' Walks the children of node1 depth-first, with the same label parsing as fncCfgNameCheck. For
    ''' each checked node it looks for an existing file in the output folder and records the node as
    ''' new, overwritten or skipped. Nodes not skipped are exported through ConModDisp,
    ''' FileCopy_Renamed, DeleteConfig and AddProp; unchecked nodes are only logged.
    ''' </summary>
    Private Sub Nodechiledcheck2(ByVal node1 As System.Windows.Forms.TreeNode)

		Dim j As Integer
		Dim CancelOP As Boolean
		Dim boolRet As Boolean
		
        Dim vfilename As String
        Dim ModelObj As ModelDoc2
        Dim aryName() As String

        Dim i As Integer
        Dim intCuntMode As Integer
        Dim tmpNodeText As String
        Dim tmpNodeName As String
        Dim tmpNodeNameSkt As String
        Dim ChildNode0 As TreeNode
		
		Static msgBoxRes As Short

		Dim VarNodeUP As Object
		Dim varNodeUPconfig As Object
        Dim varNode As Object

		
		'チェックを判定していく
        With node1
            For j = 0 To .GetNodeCount(False) - 1

                '当該ノードチェック判定
                intCuntMode = InStr(node1.Nodes(j).Text, "[")

                tmpNodeName = Strings.Left(node1.Nodes(j).Text, intCuntMode - 1)

                tmpNodeText = Strings.Right(node1.Nodes(j).Text, Len(node1.Nodes(j).Text) - intCuntMode)

                intCuntMode = InStr(node1.Nodes(j).Text, "→")

                If intCuntMode > 0 Then
                    tmpNodeNameSkt = Strings.Right(.Nodes(j).Text, Len(.Nodes(j).Text) - intCuntMode - 1) & ".sldprt"
                Else
                    'tmpNodeName(Configuration名).sldprt
                    tmpNodeNameSkt = tmpNodeName & ".sldprt"
                End If

                ' Dir$ returns "" when no file of that name exists in txtOutFolder, which makes
                ' the node a new output without any prompt.
                If .Nodes(j).Checked = True Then
                    '-----------------------------------------

                    vfilename = Dir$(txtOutFolder.Text & "\" & tmpNodeNameSkt, FileAttribute.Normal)
                    '-----------------------------------------
                    If vfilename <> "" Then
                        ' After the first answer boolAll stays True, so no further prompt appears
                        ' and msgBoxRes (Static, so nested levels share it) keeps that answer for the rest of this run.
                        If boolAll = False Then
                            msgBoxRes = MsgBox("この出力先フォルダにはすでに同じコンフィギュレーション名(" & tmpNodeNameSkt & ")のファイルがあります。上書きしますか？" & vbCr & vbCr & "（以降『全てはい』『全ていいえ』になります）", _
                                                MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, _
                                                varPropMatrix(j, 0, 0, 1) & "上書き確認")
                        End If
                        If msgBoxRes = MsgBoxResult.No Then
                            CancelOP = True   'キャンセル
                            boolAll = True
                            'キャンセルした場合はこの処理を飛ばして次へ
                            txtLog_sendoff = txtLog_sendoff & tmpNodeNameSkt & "  "
                            intLog_sendoff = intLog_sendoff + 1
                        Else
                            CancelOP = False   'キャンセル しない
                            boolAll = True
                            txtLog_Update = txtLog_Update & tmpNodeNameSkt & "  "
                            intLog_Update = intLog_Update + 1
                        End If
                    Else
                        ' New files need no answer, so CancelOP is cleared and boolAll is left as
                        ' it is.
                        CancelOP = False
                        txtLog_Output = txtLog_Output & tmpNodeNameSkt & "  "
                        intLog_Output = intLog_Output + 1
                    End If

                    '-----------------------------------------
                    '新規または上書きでコンフィグレーション出力する場合

                    If Not CancelOP Then
                        '2014.10.20
                        With node1.Nodes(j)
                            ' ConModDisp gets the node name ByRef through a local copy, and
                            ' whatever it leaves there becomes the node's Name.
                            Dim s As String = .Name
                            Call ConModDisp(s)
                            .Name = s
                        End With

                        ' DeleteConfig and AddProp run only when FileCopy_Renamed returns True for
                        ' this output file.
                        If FileCopy_Renamed(tmpNodeNameSkt) Then
                            Call DeleteConfig(tmpNodeNameSkt, tmpNodeName, varNameUpdate)
                            Call AddProp(tmpNodeNameSkt, tmpNodeName)
                        End If
                    End If
                Else
                    txtLog_noCheck = txtLog_noCheck & tmpNodeNameSkt & "  "
                    intLog_noCheck = intLog_noCheck + 1
                End If

                ' Children are visited whether or not the parent was checked or exported, so a
                ' checked child under an unchecked parent is still processed.
                If .Nodes(j).GetNodeCount(True) > 0 Then 'チェック子があれば
                    '再帰
                    Nodechiledcheck2(.Nodes(j))
                End If
            Next j
        End With

		bRootNodeCheck = False
	End Sub

    ''' <summary>
    ''' Opens the folder browser at the current text, and updates the text only if the user
    ''' confirms; any error is ignored.
    ''' </summary>
    Private Sub cmdOutFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOutFolder.Click
        Dim strFolder As String

		
		On Error Resume Next
		
		FolderBrowserDialog2.SelectedPath = txtOutFolder.Text
		
		If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
			txtOutFolder.Text = FolderBrowserDialog2.SelectedPath
		End If
	End Sub
	
	''' <summary>
	''' Checks the typed output name and writes it into a node label in the "→ name" form that the
	''' label parsers read back.
	''' </summary>
	Private Sub cmdModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModify.Click
        Dim varText As String
		Dim ptr As Integer
		Dim Posi As Integer
		Dim ps As Short
		
		On Error GoTo ErrorHandler
		
		varText = Trim(txtOutputFilename.Text)
		
		'不正文字チェック
		If InStr(varText, "\") > 0 Or InStr(varText, "/") > 0 Or InStr(varText, ":") > 0 Or InStr(varText, """") > 0 Then
			MsgBox("ファイル名に不正な文字が含まれています")
			Exit Sub
		End If
		
		If InStr(varText, "*") > 0 Or InStr(varText, "?") > 0 Or InStr(varText, "|") > 0 Or InStr(varText, "%") > 0 Then
			MsgBox("ファイル名に不正な文字が含まれています")
			Exit Sub
		End If
		
        If InStr(varText, "<") > 0 Or InStr(varText, ">") > 0 Or InStr(varText, "@") > 0 Then
            MsgBox("ファイル名に不正な文字が含まれています")
            Exit Sub
        End If

		' For a root selection an empty name changes nothing; otherwise it is kept in varRoot and
		' written to the label of the top-level node at index 1.
		If pr_NodeCounter = 0 Then
			If varText = "" Then
				Exit Sub
			End If
			varRoot = varText
			' Everything from the last "." of the node Name onward is dropped before the label
			' suffix is added.
			ptr = InStrRev(tvConfig.Nodes.Item(1).Name, ".")
			If ptr > 0 Then
                If varText = "" Then
                    tvConfig.Nodes.Item(1).Text = Strings.Left(tvConfig.Nodes.Item(1).Name, ptr - 1) & "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
                Else
                    tvConfig.Nodes.Item(1).Text = Strings.Left(tvConfig.Nodes.Item(1).Name, ptr - 1) & "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ" & " → " & varText
                End If
			Else
                If varText = "" Then
                    tvConfig.Nodes.Item(1).Text = tvConfig.Nodes.Item(1).Name & "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
                Else
                    tvConfig.Nodes.Item(1).Text = tvConfig.Nodes.Item(1).Name & "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ" & " → " & varText
                End If
			End If
		Else
			' For a child node the label is rebuilt as Name without extension, "[", the root Name,
			' "]", then " → name" when the name is not empty. For example Name "Cfg1", root "Part"
			' and text "New" give "Cfg1[Part] → New".
			Posi = InStrRev(HzNode.Name, ".")
			If Posi > 0 Then
                If varText = "" Then
                    HzNode.Text = Strings.Left(HzNode.Name, Posi - 1) & "[" & tvConfig.Nodes.Item(0).Name & "]"
                Else
                    HzNode.Text = Strings.Left(HzNode.Name, Posi - 1) & "[" & tvConfig.Nodes.Item(0).Name & "]" & " → " & varText
                End If
			Else
                If varText = "" Then
                    HzNode.Text = HzNode.Name & "[" & tvConfig.Nodes.Item(0).Name & "]"
                Else
                    HzNode.Text = HzNode.Name & "[" & tvConfig.Nodes.Item(0).Name & "]" & " → " & varText
                End If
			End If
		End If
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
	
	''' <summary>
	''' For each fgConfigProp row whose header carries "←", sets column 4 of the matching
	''' fgConfigPropM rows to "U". It matches by property name in column 1, across all
	''' configurations when CAllUD is checked.
	''' </summary>
	Private Sub cmdConfigToUserDef_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConfigToUserDef.Click
		Dim ptr As String
		
		On Error GoTo ErrorHandler
		Dim i As Integer
		Dim j As Integer
		

		For i = 0 To fgConfigProp.RowCount - 1
			ptr = fgConfigProp.Rows(i).HeaderCell.Value
			If InStr(ptr, "←") > 0 Then
				If CAllUD.Checked = True Then
					For j = 0 To DefInstance.fgConfigPropM.RowCount - 1
						If fgConfigProp.Rows(i).Cells(0).Value = fgConfigPropM.Rows(j).Cells(1).Value Then
							fgConfigPropM.Rows(j).Cells(4).Value = "U"
						End If
					Next 
				Else
					' Without CAllUD only rows whose configuration in column 0 equals the
					' displayed file name count, and only the first match per property is marked.
					For j = 0 To DefInstance.fgConfigPropM.RowCount - 1
						If fgConfigPropM.Rows(j).Cells(0).Value = lblInputFilenameDisplay.Text Then
							If fgConfigProp.Rows(i).Cells(0).Value = fgConfigPropM.Rows(j).Cells(1).Value Then
								fgConfigPropM.Rows(j).Cells(4).Value = "U"
								Exit For
							End If
						End If
					Next 
				End If
			End If
		Next 
		
		' The grids are redrawn through ConModDisp only while the file name label is shown.
		If lblInputFilenameDisplay.Visible = True Then
			Call ConModDisp(lblInputFilenameDisplay.Text, True)
		End If
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.Close() '修正　クローズ処理追加
		
	End Sub
	
	''' <summary>
	''' The reverse move: clears column 4 of fgConfigPropM rows that match user-defined properties
	''' whose header carries "←", for all configurations when CAllUD2 is checked or for the
	''' displayed one only.
	''' </summary>
	Private Sub cmdUserDefToConfig_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserDefToConfig.Click
		Dim ptr As String
		On Error GoTo ErrorHandler

		Dim i As Integer
		Dim j As Integer
		
		For i = 0 To fgUserDefProp.RowCount - 1
			ptr = fgUserDefProp.Rows(i).HeaderCell.Value
			If InStr(ptr, "←") > 0 Then
				If CAllUD2.Checked = True Then
					For j = 0 To DefInstance.fgConfigPropM.RowCount - 1
						If fgUserDefProp.Rows(i).Cells(0).Value = fgConfigPropM.Rows(j).Cells(1).Value Then
							fgConfigPropM.Rows(j).Cells(4).Value = ""
						End If
					Next 
				Else
					For j = 0 To DefInstance.fgConfigPropM.RowCount - 1
						If fgConfigPropM.Rows(j).Cells(0).Value = lblInputFilenameDisplay.Text Then
							If fgUserDefProp.Rows(i).Cells(0).Value = fgConfigPropM.Rows(j).Cells(1).Value Then
								fgConfigPropM.Rows(j).Cells(4).Value = ""
								Exit For
							End If
						End If
					Next 
				End If
			End If
		Next 
		
		If lblInputFilenameDisplay.Visible = True Then
			Call ConModDisp(lblInputFilenameDisplay.Text, True)
		End If
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Sub
	
	
	''' <summary>
	''' Shows the application again and unlocks whatever document is active when the form closes,
	''' matching the Lock at the end of cmdExecute.
	''' </summary>
	Private Sub frmMainC_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim ModelObj As ModelDoc2
        swApplication.Visible = True
        ModelObj = swApplication.ActiveDoc
        ModelObj.UnLock()
		ModelObj = Nothing
	End Sub
	
	''' <summary>
	''' Sets every node below node1 to Nvalue, depth-first.
	''' </summary>
	Private Sub Nodechiledcheck(ByVal node1 As System.Windows.Forms.TreeNode, ByVal Nvalue As Boolean)
		
		On Error Resume Next
		'子ノードのチェック状態を再帰で設定する
        Dim i As Integer

		' The loop bound counts all descendants while Nodes(i) indexes only direct children; On
		' Error Resume Next lets indexes past the last direct child pass without stopping.
		For i = 0 To node1.GetNodeCount(True) - 1
			node1.Nodes(i).Checked = Nvalue
			If node1.Nodes(i).GetNodeCount(True) > 0 Then 'チェック子があれば
				'再帰
				Nodechiledcheck(node1.Nodes(i), Nvalue)
			End If
		Next 
		
		bRootNodeCheck = False
	End Sub
	
	''' <summary>
	''' Unchecks the first root node whenever node1 has a parent.
	''' </summary>
	Private Sub NodeParentcheck(ByVal node1 As System.Windows.Forms.TreeNode, ByVal Nvalue As Boolean)
        With node1
            If Not .Parent Is Nothing Then
                tvConfig.Nodes(0).Checked = False
            End If
        End With
	End Sub

	''' <summary>
	''' Syncs check states, then takes the clicked node as the edit target. It shows its output name
	''' and refreshes the property display through ConModDisp.
	''' </summary>
	Public Sub treeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvConfig.NodeMouseClick
        Dim hzNewText As String
        Dim tmpName01 As String
        Dim varText As String

		 ' Clicking a root node copies its check state to all its descendants.
		 If e.Node.Parent Is Nothing Then
            Call Nodechiledcheck(e.Node, e.Node.Checked)
        End If
        '■20100604 ADD START ROW
        If e.Node.Checked = False Then
    		Call NodeParentcheck(e.Node, False)
    	End If
    	'■20100604 ADD E.N.D ROW
		
		HzNode = e.Node
		varText = e.Node.Text
		Dim ptr As Integer
		
		' Text after "→" and one space becomes the edit box value; for "Cfg1[Part] → New" that is
		' "New".
		ptr = InStr(varText, "→")
		If ptr > 0 Then
            '2015.1.15
            txtOutputFilename.Text = Strings.Right(varText, Len(varText) - ptr - 1)
        Else
            txtOutputFilename.Text = ""
        End If

        tvConfig.Tag = e.Node.Name
        pr_NodeCounter = e.Node.Level
        ' A root click shows varRoot instead and calls ConModDisp without the second argument.
        If pr_NodeCounter = 0 Then
            txtOutputFilename.Text = varRoot
            Call ConModDisp(e.Node.Name)
        Else
            Call ConModDisp(e.Node.Name, True)
        End If
	End Sub
	
    ''' <summary>
    ''' Loads the document-level custom properties, read with an empty configuration name, into
    ''' fgUserDefProp: name, translated type and value, numbered from 1.
    ''' </summary>
    Public Function ReadConfig1(ByRef ModelObj As ModelDoc2) As Boolean
        'ModelDoc(文書プロパティ)名を調べる
		On Error GoTo ErrorHandler
		
		Dim varNames As Object
		Dim valRet As String
		Dim propCount As Integer
		Dim i As Short
		Dim favor As String
        Dim ii As Integer

        ' Names and count come from two separate calls; rows are filled by index up to the count,
        ' so both must describe the same property list.
        varNames = ModelObj.GetCustomInfoNames2("") 

        propCount = ModelObj.GetCustomInfoCount2("")

        ' The grid gets one row more than the number of properties, and UserPropNo shows that same
        ' count plus one.
        fgUserDefProp.RowCount = propCount + 1
        UserPropNo.Text = Trim(Str(propCount + 1))

        fgUserDefProp.RowHeadersWidth = 60
        fgUserDefProp.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        For i = 0 To propCount - 1
            ii = ModelObj.GetCustomInfoType3("", varNames(i))
            favor = ModelObj.GetCustomInfoValue("", varNames(i))
            valRet = ModelObj.CustomInfo2("", varNames(i))

            fgUserDefProp.Rows(i).Cells(0).Value = varNames(i)
            fgUserDefProp.Rows(i).Cells(1).Value = TypeTranslation(ii)
            fgUserDefProp.Rows(i).Cells(2).Value = favor
            ' Numbers 1 to 9 get a leading space so that their width matches two-digit numbers in
            ' the right-aligned header.
            If i < 9 Then
                fgUserDefProp.Rows(i).HeaderCell.Value = " " & Trim(Str(i + 1))
            Else
                fgUserDefProp.Rows(i).HeaderCell.Value = Trim(Str(i + 1))
		    End If
        Next

		On Error GoTo 0
		Exit Function
ErrorHandler: 
		MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
	End Function
	
    ''' <summary>
    ''' Loads the custom properties of every configuration into fgConfigPropM as one flat list. It
    ''' uses two passes: one to count rows, one to fill them.
    ''' </summary>
    Public Function ReadConfig2(ByRef ModelObj As ModelDoc2) As Boolean

		Dim ConfigNames As Object
		Dim VarNames As Object
		Dim ConfName As String
		Dim i As Integer
		Dim j As Integer
		Dim favor As String
		Dim valRet As String
		Dim propCount As Integer
		Dim propCountall As Integer

		'１）各構成の配下プロパティ数をカウント（propCountall）
		Dim ii As Integer


        ConfigNames = ModelObj.GetConfigurationNames

            propCountall = 0

            ' The first pass only sums property counts so that the grid can be sized before
            ' filling.
            For i = 0 To UBound(ConfigNames)
                ConfName = ConfigNames(i)

                propCountall = propCountall + ModelObj.GetCustomInfoCount2(ConfName)

            Next

            ' Rows are the total plus one; for configurations with 2 and 3 properties that is 6
            ' rows, and the filled rows get headers "1" to "5".
            fgConfigPropM.RowCount = propCountall + 1
            fgConfigPropM.RowHeadersWidth = 60

            '2015.10.30mod
            fgConfigProp.RowHeadersWidth = 60
            fgConfigProp.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        '２）各構成の配下プロパティを出力
        Dim iii As Integer
        iii = 0
        ' iii runs across all configurations, so each configuration's properties follow the
        ' previous one's, with its name repeated in column 0.
        For i = 0 To UBound(ConfigNames)
            ConfName = ConfigNames(i)
            VarNames = ModelObj.GetCustomInfoNames2(ConfName)
            propCount = ModelObj.GetCustomInfoCount2(ConfName)

            '各構成の配下プロパティ数分ループ
            For j = 0 To propCount - 1
                ii = ModelObj.GetCustomInfoType3(ConfName, VarNames(j))
                favor = ModelObj.GetCustomInfoValue(ConfName, VarNames(j))
                valRet = ModelObj.CustomInfo2(ConfName, VarNames(j))

                fgConfigPropM.Rows(iii).Cells(0).Value = ConfName
                fgConfigPropM.Rows(iii).Cells(1).Value = VarNames(j)
                fgConfigPropM.Rows(iii).Cells(2).Value = TypeTranslation(ii)
                fgConfigPropM.Rows(iii).Cells(3).Value = favor
                ' Column 4 starts empty for every row; the move buttons later set it to "U" or
                ' clear it again.
                fgConfigPropM.Rows(iii).Cells(4).Value = ""
                fgConfigPropM.Rows(iii).Cells(4).Value = "" '2015.10.30mod
                fgConfigPropM.Rows(iii).HeaderCell.Value = Trim(Str(iii + 1))
                iii = iii + 1
            Next
        Next

		On Error GoTo 0
	End Function

    ''' <summary>
    ''' Clicking a row header or cell toggles a "←" prefix on the header, e.g. "3" to "←3" and back;
    ''' blank headers and the column header row are ignored.
    ''' </summary>
    Private Sub fgConfigProp_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fgConfigProp.CellClick
        Dim ptr As String

        On Error Resume Next

        'クリックした行取得
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ptr = fgConfigProp.Rows(e.RowIndex).HeaderCell.Value

        If Trim(ptr) = "" Then
            Exit Sub
        End If

        ' Removing the marker drops exactly one leading character, so the marker must be the first
        ' character.
        If InStr(ptr, "←") > 0 Then
            fgConfigProp.Rows(e.RowIndex).HeaderCell.Value = Strings.Right(ptr, Len(ptr) - 1)
        Else
            fgConfigProp.Rows(e.RowIndex).HeaderCell.Value = "←" & ptr
        End If
    End Sub


    ''' <summary>
    ''' Flips the header marker between "←" and "→", replacing the first character; headers with
    ''' neither arrow are left unchanged.
    ''' </summary>
    Private Sub fgUserDefProp_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles fgUserDefProp.CellClick
        Dim ptr As String

        'クリックした行取得
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ptr = fgUserDefProp.Rows(e.RowIndex).HeaderCell.Value

        If Trim(ptr) = "" Then
            Exit Sub
        End If

        ' Both tests read the header value from before the click, so a header changed by the first
        ' test is not flipped back by the second.
        If InStr(ptr, "←") > 0 Then
            fgUserDefProp.Rows(e.RowIndex).HeaderCell.Value = "→" & Strings.Right(ptr, Len(ptr) - 1)
        End If

        If InStr(ptr, "→") > 0 Then
            fgUserDefProp.Rows(e.RowIndex).HeaderCell.Value = "←" & Strings.Right(ptr, Len(ptr) - 1)
        End If

    End Sub

End Class
