' The main window of 連続変換 (Frm_初期画面), missing from this part and written for it on the model of the sibling
' part's list window (013_VeldeTra/src/Frm_初期画面.vb): the list of drawings (ﾌｧｲﾙ名, ﾌｫﾙﾀﾞ名, ｻｲｽﾞ, 結果), the output
' folder Text1 ([SetSave] SavePath in SetDefault.ini), SaveCheck (save beside each source, [SetSave] SaveCheck),
' adding files and folders, removing, opening in the CAD program, and the conversion dialog Frm_TIFオプション.
Imports SolidWorks.Interop.swconst

Partial Public Class Frm_初期画面

    ''' <summary>
    ''' Holds the answer to the subfolder question in m21B_Click; only a vbYes answer makes
    ''' AddFolder descend into subfolders.
    ''' </summary>
    Dim SFCheck As Short

    Private Sub Cmd_Cancel1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Cancel1.Click, m18.Click
        Me.Close()
    End Sub

    Private Sub Frm_初期画面_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The columns take 3/10, 5/10, 1/10 and 1/10 of the list width, each less 1.5. For a width
        ' of 600 that gives 178.5, 298.5 and 58.5, which CInt rounds to even as 178, 298 and 58.
        ListView1.Columns.Clear()
        ListView1.Columns.Add("", "ﾌｧｲﾙ名", CInt(ListView1.Width * 3 / 10 - 1.5))
        ListView1.Columns.Add("", "ﾌｫﾙﾀﾞ名", CInt(ListView1.Width * 5 / 10 - 1.5))
        ListView1.Columns.Add("", "ｻｲｽﾞ", CInt(ListView1.Width / 10 - 1.5))
        ListView1.Columns.Add("", "結果", CInt(ListView1.Width / 10 - 1.5))

        ' The output folder and SaveCheck are restored from the ini file. SaveCheck is on only
        ' when the stored text is exactly "1", which matches the "1"/"0" written in FormClosed.
        Text1.Text = GetIniString(INI_SaveFol_Section, INI_SaveFol_Path, My.Application.Info.DirectoryPath & "\" & INI_FileName)
        SaveCheck.Checked = (GetIniString(INI_SaveFol_Section, INI_SaveCheck, My.Application.Info.DirectoryPath & "\" & INI_FileName) = "1")
        T_Msg.Visible = False
        ListEnable()
        ' The flag is set last, so SizeChanged starts recording the window size only after the
        ' form has been shown.
        g_LoadSW1 = True
    End Sub

    Private Sub Frm_初期画面_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The same section and keys that Shown reads are written back here, so the folder and
        ' SaveCheck persist between sessions.
        Call WriteValueString(INI_SaveFol_Section, INI_SaveFol_Path, Text1.Text, My.Application.Info.DirectoryPath & "\" & INI_FileName)
        Call WriteValueString(INI_SaveFol_Section, INI_SaveCheck, IIf(SaveCheck.Checked, "1", "0"), My.Application.Info.DirectoryPath & "\" & INI_FileName)
    End Sub

    Private Sub Frm_初期画面_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' The size is kept for the next opening (PririmexRH sets it before ShowDialog).
        If g_LoadSW1 Then
            g_Width = Me.Width
            g_Height = Me.Height
        End If
    End Sub

    ''' <summary>Enables the items that need a list (remove, open, convert).</summary>
    Private Sub ListEnable()
        ' Call this after every change to the list. The toolbar buttons are addressed by index (6,
        ' 8, 9), so reordering Toolbar1 changes which buttons are enabled.
        Dim HasItems As Boolean = (ListView1.Items.Count > 0)
        m19.Enabled = HasItems
        m22.Enabled = HasItems
        m23.Enabled = HasItems
        Toolbar1.Items(6).Enabled = HasItems
        Toolbar1.Items(8).Enabled = HasItems
        Toolbar1.Items(9).Enabled = HasItems
    End Sub

    ''' <summary>
    ''' Checks that the CAD program has no document open, as the conversion opens and closes each
    ''' drawing itself. Shows a message and returns False otherwise.
    ''' </summary>
    Public Function fncCheckOpenFile() As Boolean
        ' Any open document blocks the run, because GetFirstDocument returns Nothing only when
        ' none is open.
        If Not swApplication.GetFirstDocument() Is Nothing Then
            MsgBox("SOLIDWORKSで開いているファイルを全て閉じてから実行してください。", MsgBoxStyle.Exclamation, "連続変換")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Adds one drawing (full path, "\" or "/") as a row: name, folder, size in KB.</summary>
    Public Sub AddFile(ByVal ffull As String)
        Dim pos As Integer
        Dim P21 As System.Windows.Forms.ListViewItem

        ' The later of the two separators splits the path. For example, "C:\a\b.SLDDRW" gives pos
        ' 5, the name "b.SLDDRW" and the folder "C:\a", which m23_Click joins back with "\".
        pos = Math.Max(InStrRev(ffull, "\"), InStrRev(ffull, "/"))
        P21 = ListView1.Items.Add(Strings.Mid(ffull, pos + 1))
        P21.SubItems.Add(Strings.Left(ffull, pos - 1))
        P21.SubItems.Add(FormatNumber(FileLen(ffull) / 1024, 0, TriState.False, TriState.False, TriState.True) & "　KB")
        ListEnable()
    End Sub

    Private Function NameIsForDrawingFile(ByVal name As String) As Boolean
        ' The extension is compared in upper case, so ".slddrw" also matches. Names that begin
        ' with "~$" are left out even when they have that extension.
        Return UCase(System.IO.Path.GetExtension(name)) = ".SLDDRW" And Strings.Left(name, 2) <> "~$"
    End Function

    Private Sub m11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m11.Click, _Toolbar1_Button1.Click
        If Me.ListView1.Items.Count = 0 Then
            Exit Sub
        End If
        ' The list is cleared only on Yes. An empty list returns earlier without asking.
        If MsgBox("全リストをクリアしますか", vbYesNo + vbQuestion, "新規") = vbYes Then
            Me.ListView1.Items.Clear()
            ListEnable()
        End If
    End Sub

    Private Sub m21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M21.Click, _Toolbar1_Button2.Click
        '図面ファイルを追加
        Dim strFolderPath As String
        ' Sorting is switched off so that new rows stay in the order they are added.
        ListView1.Sorting = SortOrder.None

        strFolderPath = GetIniString(INI_CvFile_Section, INI_CvFile_Path, My.Application.Info.DirectoryPath & "\" & INI_FileName)
        OpenFileDialog1.Title = "ファイルを開く"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.RestoreDirectory = True
        ' The dialog opens in the folder remembered from the last add, or in the application
        ' folder when none is stored.
        OpenFileDialog1.InitialDirectory = IIf(strFolderPath <> "", strFolderPath, My.Application.Info.DirectoryPath)

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            For Each ffull As String In OpenFileDialog1.FileNames
                If NameIsForDrawingFile(System.IO.Path.GetFileName(ffull)) Then
                    AddFile(ffull)
                    strFolderPath = System.IO.Path.GetDirectoryName(ffull)
                End If
            Next
            ' The folder of the last drawing added is stored. If no drawing was picked, the
            ' previous value is written back unchanged.
            Call WriteValueString(INI_CvFile_Section, INI_CvFile_Path, strFolderPath, My.Application.Info.DirectoryPath & "\" & INI_FileName)
        End If
    End Sub

    Private Sub m21B_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m21B.Click, _Toolbar1_Button3.Click
        'フォルダ単位追加
        Dim filesysobj As Object
        ListView1.Sorting = SortOrder.None

        ' The subfolder question comes before the folder dialog. A cancelled dialog adds nothing,
        ' whatever the answer was.
        SFCheck = MsgBox("サブフォルダ内も検索しますか", MsgBoxStyle.YesNo, "サブフォルダ検索設定")
        If FolderBrowserDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        filesysobj = CreateObject("Scripting.FileSystemObject")
        ' The late-bound FileSystemObject folder is walked by AddFolder.
        AddFolder(filesysobj.GetFolder(FolderBrowserDialog1.SelectedPath), SFCheck = vbYes)
    End Sub

    ''' <summary>Adds the drawings of a Scripting folder, and of its subfolders when SubFolders is True.</summary>
    Public Sub AddFolder(ByVal myFolder As Object, ByVal SubFolders As Boolean)
        ' The files of this folder are added first, then each subfolder in turn, depth first. The
        ' recursion always passes True, so the whole tree is covered.
        For Each myFile In myFolder.Files
            If NameIsForDrawingFile(myFile.name) Then
                AddFile(myFolder.path & "\" & myFile.name)
            End If
        Next
        If SubFolders Then
            For Each mySub In myFolder.SubFolders
                AddFolder(mySub, True)
            Next
        End If
    End Sub

    Private Sub Cmd_Folder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Folder.Click, _Toolbar1_Button4.Click
        '保存先フォルダ
        FolderBrowserDialog1.SelectedPath = Text1.Text
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Text1.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub m22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m22.Click, _Toolbar1_Button7.Click
        '解放
        For Each item As System.Windows.Forms.ListViewItem In ListView1.SelectedItems
            ListView1.Items.Remove(item)
        Next
        ListEnable()
    End Sub

    Private Sub m23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m23.Click, _Toolbar1_Button10.Click
        'CADで開く
        Dim errors As Integer, warnings As Integer
        Dim fpath As String
        swApplication.Visible = True
        For Each item As System.Windows.Forms.ListViewItem In ListView1.SelectedItems
            ' The full path is rebuilt from the folder column and the name column. A failed open
            ' shows its path and the loop goes on to the next selected item.
            fpath = item.SubItems(1).Text & "\" & item.Text
            If swApplication.OpenDoc6(fpath, swDocumentTypes_e.swDocDRAWING, swOpenDocOptions_e.swOpenDocOptions_LoadModel, "", errors, warnings) Is Nothing Then
                MsgBox("ファイルが開けません" & vbCrLf & "(" & fpath & ")", vbCritical)
            End If
        Next
    End Sub

    Private Sub m19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m19.Click, _Toolbar1_Button9.Click
        '変換実行
        If Me.ListView1.Items.Count = 0 Then
            MsgBox("ファイルを選択して下さい。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' FileCheck in the dialog reads ListView1, SaveCheck and Text1 through Frm_Main, so it has
        ' to point to this form before ShowDialog.
        Frm_Main = Me
        Dim frm_Op As New Frm_TIFオプション
        frm_Op.ShowDialog()
    End Sub

End Class
