' Runs the main window of a SolidWorks drawing list. The list has four columns: file name, folder,
' size and result. It is filled from a file dialog, a folder walk, drag and drop, or a saved .lst
' file, and can be saved, pruned, opened in SolidWorks or passed to the print form. Menu items,
' P-prefixed items and toolbar buttons all route into the same m handlers, and each add or remove
' path re-syncs which commands are enabled from the list's item count. The globals g_SwVer,
' g_LoadSW1 and g_Width/g_Height are shared with other code, and SetDefault.ini beside the
' executable remembers the last list folder and drawing folder.
Imports SolidWorks.Interop.swconst

Partial Class Frm_初期画面

    ''' <summary>
    ''' Holds the MsgBox answer from the folder-add prompt; sFolderSearch2 compares it with 6
    ''' (vbYes) at every level of its recursion to decide whether to descend into subfolders.
    ''' </summary>
    Dim SFCheck As Short
    Dim wf_unit As New Frm_Unit

    Private Sub Cmd_Cancel1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Cancel1.Click
        Me.Close()
    End Sub

    Private Sub Frm_初期画面_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' On gaining focus with items present, enables toolbar item 2, items 6 to 9 and the list
    ''' commands, then lets LMouseUpSub narrow the open command to the current selection count.
    ''' </summary>
    Private Sub ListView1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.Enter
        Dim i As Integer

        If Me.ListView1.Items.Count > 0 Then
            Me.m14.Enabled = True
            Me.m16.Enabled = True
            Me.m19.Enabled = True
            Me.m22.Enabled = True
            Me.m23.Enabled = True
            Me.Toolbar1.Items(2).Enabled = True
            For i = 6 To 9
                Me.Toolbar1.Items(i).Enabled = True
            Next

            ' Above version 25, item 5 is re-hidden whenever buttons are re-enabled, as the other
            ' enabling handlers also do.
            If g_SwVer > 25 Then
                Me.Toolbar1.Items(5).Visible = False
            End If

            LMouseUpSub()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the list disables the remove and open commands, toolbar items 6 and 9 (routed by
    ''' Toolbar1_ButtonClick to m22_Click and m17_Click); ListView1_Enter turns them back on.
    ''' </summary>
    Private Sub ListView1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListView1.Leave
        Me.m22.Enabled = False
        Me.m23.Enabled = False
        Me.Toolbar1.Items(6).Enabled = False
        Me.Toolbar1.Items(9).Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the whole list after a Yes answer and restores the empty-list command state that
    ''' Frm_初期画面_Shown sets up; an empty list returns at once without asking.
    ''' </summary>
    Public Sub m11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m11.Click
        Dim i As Integer

        If Me.ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("全リストをクリアしますか", vbYesNo + vbQuestion, "新規") = vbYes Then
            Me.ListView1.Items.Clear()
            Me.m14.Enabled = False
            Me.m16.Enabled = False
            Me.m19.Enabled = False
            Me.m22.Enabled = False
            Me.m23.Enabled = False
            Me.Toolbar1.Items(2).Enabled = False

            For i = 6 To 9
                Me.Toolbar1.Items(i).Enabled = False
            Next

            If g_SwVer > 25 Then
                Me.Toolbar1.Items(5).Visible = False
            End If

            Label3.Text = "[新規印刷セット]"
        End If

    End Sub

    ''' <summary>
    ''' Loads a saved .lst set. Input reads each record as three quoted, comma-separated fields,
    ''' giving file name, folder and size, which is the layout m14_Click writes. With On Error
    ''' Resume Next, a failing read does not stop the handler, and Err.Clear at the end discards the
    ''' leftover error.
    ''' </summary>
    Public Sub m13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m13.Click
        'リストファイル取り込み
        Dim FileData1 As String = ""
        Dim FileData2 As String = ""
        Dim FileData3 As String = ""
        Dim i As Integer
        Dim getFile As String
        Dim FileNo As Short
        Dim X1 As System.Windows.Forms.ListViewItem
        Dim strFolderPath As String
        On Error Resume Next
        'Sort解除
        ListView1.Sorting = SortOrder.None

        ' The folder that m14_Click last saved a set to becomes the dialog's start folder; an
        ' empty value falls back to the executable's folder.
        strFolderPath = GetIniString("SetList", "ListPath", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        OpenFileDialog1.Filter = "図面リスト(*.lst) |*.lst"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "印刷セット：ファイルを開く"
        OpenFileDialog1.RestoreDirectory = True
        If strFolderPath <> "" Then
            OpenFileDialog1.InitialDirectory = strFolderPath
        Else
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If
        OpenFileDialog1.Multiselect = False

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Under Mono the dialog gives "/" paths; the host's "\" form is kept, as the names are split on it.
            getFile = Replace(OpenFileDialog1.FileName, "/", "\")
            Dim dfile As String = getFile
            ' dfile keeps only the bare name. For C:\sets\A.lst, k is 8, Right keeps the last 5
            ' characters "A.lst", and Left drops the four-character ".lst" to leave "A".
            Dim k As Integer = InStrRev(dfile, "\")
            dfile = Strings.Right(dfile, Len(dfile) - k)
            dfile = Strings.Left(dfile, Len(dfile) - 4)

            Dim ItemCount As Integer = ListView1.Items.Count
            ' Count converts to Boolean, so any non-empty list asks whether to append. No clears
            ' the list and shows the loaded file's name; Yes appends and labels the mix as a new
            ' set.
            If ListView1.Items.Count Then
                Dim j As Object
                j = MsgBox("現在のリストに追加しますか", vbYesNo + vbQuestion, "リスト読込")
                If j = vbNo Then
                    ListView1.Items.Clear()
                End If
                If j = vbNo Then
                    Label3.Text = "[" & dfile & "]"
                Else
                    Label3.Text = "[新規印刷セット]"
                End If
            Else
                Label3.Text = "[" & dfile & "]"
            End If


            i = 0
            ' FreeFile supplies an unused file number that FileOpen, Input and FileClose share.
            FileNo = FreeFile()
            FileOpen(FileNo, getFile, OpenMode.Input)
            Do Until EOF(FileNo)
                Input(FileNo, FileData1)
                Input(FileNo, FileData2)
                Input(FileNo, FileData3)
                ' Items.Add creates an item whose only subitem is its own text, so the Insert
                ' branches run here and place folder and size at subitem indexes 1 and 2, the
                ' columns the other handlers read.
                X1 = ListView1.Items.Add(FileData1, 1)
                If X1.SubItems.Count > 1 Then
                    X1.SubItems(1).Text = FileData2
                Else
                    X1.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FileData2))
                End If
                If X1.SubItems.Count > 2 Then
                    X1.SubItems(2).Text = FileData3
                Else
                    X1.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FileData3))
                End If
                i = i + 1
            Loop
            FileClose(FileNo)
            ListView1.Refresh()

            ' After loading, all ten toolbar buttons and every list command are enabled, a wider
            ' set than ListView1_Enter turns on.
            If Me.ListView1.Items.Count Then

                Me.m14.Enabled = True
                Me.m16.Enabled = True
                Me.m19.Enabled = True
                Me.m2.Enabled = True
                Me.M21.Enabled = True
                Me.m21B.Enabled = True
                Me.m21C.Enabled = True
                Me.m22.Enabled = True
                Me.m23.Enabled = True

                For i = 0 To 9
                    Me.Toolbar1.Items(i).Enabled = True
                Next

                If g_SwVer > 25 Then
                    Me.Toolbar1.Items(5).Visible = False
                End If
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Writes every row, selected or not, as one line of three quoted fields (name, folder, size)
    ''' in the format m13_Click reads back. It then shows the set name and stores its folder in
    ''' SetDefault.ini.
    ''' </summary>
    Public Sub m14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m14.Click
        '印刷セットを保存
        Dim FileNo As Short
        On Error Resume Next
        Dim strFolderPath As String
        Dim fName As String
        Dim pos As Integer
        Dim i As Integer

        strFolderPath = GetIniString("SetList", "ListPath", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        If strFolderPath <> "" Then
            SaveFileDialog1.InitialDirectory = strFolderPath
        Else
            SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If

        SaveFileDialog1.Title = "印刷セット：名前を付けて保存"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.Filter = "図面リスト(*.lst) |*.lst"

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If SaveFileDialog1.FileName = "" Then
                Exit Sub
            End If
            fName = Replace(SaveFileDialog1.FileName, "/", "\") ' Mono gives "/" paths: split on the host's "\"
            ' pos is the last backslash. For D:\sets\B.lst, pos is 8, so the folder becomes
            ' D:\sets and the label name becomes B.
            pos = InStrRev(fName, "\")
            strFolderPath = Strings.Left(fName, pos - 1)
            fName = Strings.Right(fName, Len(fName) - pos)
            fName = Strings.Left(fName, Len(fName) - 4)
            FileNo = FreeFile()
            ' OpenMode.Output creates the file or overwrites an existing one.
            FileOpen(FileNo, SaveFileDialog1.FileName, OpenMode.Output)
            For i = 0 To ListView1.Items.Count - 1
                ' SubItems(1) and (2) are read without a count check, relying on every add path
                ' having created both subitems.
                PrintLine(FileNo, """" & ListView1.Items(i).Text & """," & """" & ListView1.Items(i).SubItems(1).Text & """," & """" & ListView1.Items(i).SubItems(2).Text & """")
            Next i
            FileClose(FileNo)

            Label3.Text = "[" & fName & "]"
            Call WriteValueString("SetList", "ListPath", strFolderPath, My.Application.Info.DirectoryPath & "\SetDefault.ini")
        End If
    End Sub

    ''' <summary>
    ''' Opens each selected drawing in SolidWorks. Rows with a folder are opened by full path. Rows
    ''' without one get a .slddrw-suffixed name but no path, so they reach the not-found message. A
    ''' file that VersionHistory cannot read ends the whole handler, while a failed OpenDoc6 only
    ''' shows a message and moves on.
    ''' </summary>
    Public Sub m17_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m17.Click
        '図面解放
        Dim fname As String
        Dim fpath As String
        Dim i As Integer
        Dim fs As Object
        Dim errors As Integer, warnings As Integer '変数エラー、警告
        Dim ItemSelCount As Integer

        fpath = ""
        If Me.ListView1.Items.Count = 0 Then
            Exit Sub
        End If

        fs = CreateObject("Scripting.FileSystemObject")

        ItemSelCount = 0
        ' Counting stops at two because only whether anything is selected is checked below.
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Selected Then
                ItemSelCount = ItemSelCount + 1
                If ItemSelCount > 1 Then
                    Exit For
                End If
            End If
        Next

        If ItemSelCount = 0 Then
            Exit Sub
        End If

        ' The shared SolidWorks session is made visible before any document is opened.
        swApplication.Visible = True  'Solidworksを表示


        '読み込み ==================================================================================
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Selected Then
                If Trim(Me.ListView1.Items(i).SubItems(1).Text) = "" Then
                    fname = Me.ListView1.Items(i).Text
                    ' Names of seven characters or fewer cannot already hold the suffix, so they
                    ' always get it: "A" becomes "A.slddrw". "Part.SLDDRW" is left as is because
                    ' the check uppercases first.
                    If Len(fname) > 7 Then
                        If UCase(Strings.Right(fname, 7)) <> ".SLDDRW" Then
                            fname = fname & ".slddrw"
                        End If
                    Else
                        fname = fname & ".slddrw"
                    End If
                    fpath = ""
                Else
                    fpath = Me.ListView1.Items(i).SubItems(1).Text & "\" & Me.ListView1.Items(i).Text
                    Dim swAppVersion
                    ' A Nothing result from VersionHistory is taken as an unreadable file and
                    ' exits, leaving later selected rows unopened.
                    swAppVersion = swApplication.VersionHistory(fpath)
                    If IsNothing(swAppVersion) Then
                        MsgBox("ファイルが開けません" & vbCrLf & "(" & fpath & ")", vbCritical)
                        Exit Sub
                    End If
                End If

                If fpath <> "" Then
                    ' OpenDoc6 opens the drawing with its referenced models loaded; errors and
                    ' warnings come back through the ByRef arguments.
                    swDoc = swApplication.OpenDoc6(fpath, swDocumentTypes_e.swDocDRAWING, swOpenDocOptions_e.swOpenDocOptions_LoadModel, "", errors, warnings)
                    If swDoc Is Nothing Then
                        MsgBox("ファイルが開けません" & vbCrLf & "(" & fpath & ")", vbCritical)
                    End If
                    ' When the drawing is already open, ActivateDoc2 brings that existing document
                    ' to the front.
                    If warnings = swFileLoadWarning_e.swFileLoadWarning_AlreadyOpen Then
                        swDoc = swApplication.ActivateDoc2(fpath, True, errors)
                    End If
                Else
                    MsgBox("ファイルが見つかりません" & vbCrLf & "(" & fpath & ")", vbCritical)
                End If
            End If
        Next i

        ' Only the shared swDoc reference is dropped; the opened drawings stay open in SolidWorks.
        swDoc = Nothing
    End Sub

    Public Sub m18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m18.Click
        '終了
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds the drawings picked in a multi-select dialog. Names failing NameIsForDrawingFile are
    ''' skipped through NextLoop, and the folder of the last accepted file is saved as the next
    ''' start folder.
    ''' </summary>
    Public Sub m21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M21.Click
        '図面ファイルを追加
        Dim fpath As String
        Dim fname As String
        Dim ffull As String
        Dim fsize As Double
        Dim pos As Integer
        Dim i As Integer
        Dim P21 As System.Windows.Forms.ListViewItem
        Dim strFolderPath As String
        On Error Resume Next
        'Sort解除
        ListView1.Sorting = SortOrder.None

        strFolderPath = GetIniString("ConvFile", "FileFol", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        OpenFileDialog1.Filter = "SolidWorks図面(*.slddrw)|*.slddrw"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "ファイルを開く"
        OpenFileDialog1.RestoreDirectory = True
        If strFolderPath <> "" Then
            OpenFileDialog1.InitialDirectory = strFolderPath
        Else
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        End If
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            If OpenFileDialog1.FileName = "" Then
                Exit Sub
            End If
            fpath = ""
            For i = 0 To UBound(OpenFileDialog1.FileNames)
                ffull = Replace(OpenFileDialog1.FileNames(i), "/", "\") ' Mono gives "/" paths: the list keeps the host's "\"
                If NameIsForDrawingFile(System.IO.Path.GetFileName(ffull)) = False Then
                    GoTo NextLoop
                End If


                ' Split at the last backslash: C:\dwg\P1.SLDDRW gives pos 7, folder C:\dwg and
                ' name P1.SLDDRW.
                pos = InStrRev(ffull, "\")
                fpath = Strings.Left(ffull, pos - 1)
                fname = Strings.Right(ffull, Len(ffull) - pos)

                ' The new-set caption is set only when the list was empty, so files added to a
                ' loaded set keep its name.
                If ListView1.Items.Count = 0 Then
                    Label3.Text = "[新規印刷セット]"
                End If

                P21 = ListView1.Items.Add(fname, 1)

                If P21.SubItems.Count > 1 Then
                    P21.SubItems(1).Text = (fpath)
                Else
                    P21.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, fpath))
                End If

                fsize = FileLen(ffull) / 1024
                If P21.SubItems.Count > 2 Then
                    P21.SubItems(2).Text = FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"
                Else
                    P21.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
                End If
NextLoop:
            Next i
            ListView1.Refresh()

            If ListView1.Items.Count Then
                Me.m14.Enabled = True
                Me.m16.Enabled = True
                Me.m19.Enabled = True
                Me.m22.Enabled = True
                Me.m23.Enabled = True
                With Me.Toolbar1.Items
                    For i = 0 To 9
                        .Item(i).Enabled = True
                    Next

                    If g_SwVer > 25 Then
                        .Item(5).Visible = False
                    End If
                End With
            End If
            ' fpath stays empty if every chosen file was rejected, which leaves the stored folder
            ' unchanged.
            If fpath <> "" Then
                Call WriteValueString("ConvFile", "FileFol", fpath, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks about subfolders before showing the folder picker. Cancelling the picker leaves
    ''' strFolderPath empty and returns with nothing added. Otherwise sFolderSearch2 walks the
    ''' chosen folder as a Scripting.FileSystemObject Folder.
    ''' </summary>
    Public Sub m21B_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m21B.Click
        'フォルダ単位追加
        Dim strFolderPath As String = ""
        Dim myFolder As Object
        Dim filesysobj As Object
        On Error Resume Next
        'Sort解除
        ListView1.Sorting = SortOrder.None

        SFCheck = MsgBox("サブフォルダ内も検索しますか", MsgBoxStyle.YesNo, "サブフォルダ検索設定")
        If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            strFolderPath = FolderBrowserDialog1.SelectedPath()
        End If

        filesysobj = CreateObject("Scripting.FileSystemObject")
        If strFolderPath = "" Then
            Exit Sub
        End If
        myFolder = filesysobj.GetFolder(strFolderPath)
        If Not myFolder Is Nothing Then
            sFolderSearch2(myFolder)
        End If

        If ListView1.Items.Count Then
            Me.m14.Enabled = True
            Me.m16.Enabled = True
            Me.m19.Enabled = True
            Me.m22.Enabled = True
            Me.m23.Enabled = True
            With Me.Toolbar1.Items
                For i As Short = 0 To 9
                    .Item(i).Enabled = True
                Next

                If g_SwVer > 25 Then
                    .Item(5).Visible = False
                End If
            End With
        End If

    End Sub


    Public Sub m21C_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m21C.Click
    End Sub

    ''' <summary>
    ''' 指定されたフォルダ内を検索します
    ''' </summary>
    ''' <param name="myFolder">検索するフォルダ</param>
    ''' <remarks></remarks>
    Private Sub sFolderSearch2(ByVal myFolder As Object)
        ' Adds every drawing directly in myFolder and then, when SFCheck is 6, calls itself for
        ' each subfolder. The walk is therefore depth-first, listing a folder's own files before
        ' those of its subfolders.
        Dim fpath As String
        Dim fsize As Double
        Dim myFile As Object
        Dim mySub As Object

        Dim P21 As System.Windows.Forms.ListViewItem

        ' Each file has its own Try, so one unreadable file shows a message and the loop continues
        ' with the rest.
        For Each myFile In myFolder.Files
            Try
                If NameIsForDrawingFile(myFile.name) Then
                    ' fpath is used only to measure the size; the folder column gets
                    ' myFolder.path.
                    fpath = myFolder.path & "\" & myFile.name
                    fsize = FileLen(fpath) / 1024
                    If ListView1.Items.Count = 0 Then
                        Label3.Text = "[新規印刷セット]"

                    End If
                    P21 = ListView1.Items.Add(myFile.name, 1)

                    If P21.SubItems.Count > 1 Then
                        P21.SubItems(1).Text = (myFolder.path)
                    Else
                        P21.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, myFolder.path))
                    End If

                    If P21.SubItems.Count > 2 Then
                        P21.SubItems(2).Text = FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"
                    Else
                        P21.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
                    End If

                End If
            Catch ex As Exception
                MsgBox("ファイルが開けません" & vbCrLf & "(" & myFolder.path & "\" & myFile.name & ")", vbCritical)
            End Try
        Next

        ' Refresh runs once per folder visited, including every nested call.
        ListView1.Refresh()


        If SFCheck = 6 Then
            With myFolder
                If .SubFolders.Count > 0 Then
                    For Each mySub In .SubFolders
                        ' A failure inside a nested folder is caught here, so the remaining
                        ' sibling folders are still searched.
                        Try
                            sFolderSearch2(mySub)
                        Catch ex As Exception
                            MsgBox("フォルダが開けません" & vbCrLf & "(" & mySub.path & ")", vbCritical)
                        End Try
                    Next
                End If
            End With

        End If

        myFile = Nothing
        mySub = Nothing
    End Sub

    ''' <summary>
    ''' Removes every selected row from the list only; nothing is closed in SolidWorks.
    ''' </summary>
    Public Sub m22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m22.Click
        '解放
        Dim i As Integer
        Dim fpath As String
        fpath = ""
        On Error Resume Next

        '読み込み ==================================================================================
        i = 0
        ' i advances only past unselected rows because RemoveAt shifts later rows down. With A
        ' (selected), B and C (selected): A is removed at index 0, B moves to 0 and is passed, C
        ' is removed at 1, leaving only B.
        While i <= Me.ListView1.Items.Count - 1

            If Me.ListView1.Items(i).Selected Then
                fpath = Me.ListView1.Items(i).Text
                Me.ListView1.Items.RemoveAt(i)
            Else
                i = i + 1
            End If
        End While
        If Err.Number Then
            Err.Clear()
        End If

        '=============== ここまで
        If Me.ListView1.Items.Count = 0 Then
            Me.m14.Enabled = False
            Me.m16.Enabled = False
            Me.m19.Enabled = False
            Me.m22.Enabled = False
            Me.m23.Enabled = False
            Me.Toolbar1.Items(2).Enabled = False

            For i = 6 To 9
                Me.Toolbar1.Items(i).Enabled = False
            Next

            If g_SwVer > 25 Then
                Me.Toolbar1.Items(5).Visible = False
            End If
        Else
            ' A non-empty list gets focus on its first row and has toolbar item 7 enabled.
            Me.ListView1.FocusedItem = Me.ListView1.Items(0)
            Me.Toolbar1.Items(7).Enabled = True

            If g_SwVer > 25 Then
                Me.Toolbar1.Items(5).Visible = False
            End If
        End If

    End Sub

    Public Sub m23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m23.Click
        '図面解放

        Me.m17_Click(Me.m17, New System.EventArgs())

    End Sub

    Public Sub m3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles m3.Click
        Dim frmT As New Frm_バージョン
        frmT.ShowDialog()
    End Sub

    ''' <summary>
    ''' The P handlers forward to the matching m handlers with that menu item as sender, so both
    ''' entry points share one implementation.
    ''' </summary>
    Public Sub P21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21.Click
        '図面ファイルを追加
        Me.m21_Click(Me.M21, New System.EventArgs())
    End Sub
    Public Sub P21B_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21B.Click
        'フォルダ単位追加
        Me.m21B_Click(Me.m21B, New System.EventArgs())
    End Sub
    Public Sub P21C_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P21C.Click
        'WPDMから追加
        Me.m21C_Click(Me.m21C, New System.EventArgs())
    End Sub

    Public Sub P22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P22.Click
        '解放
        Me.m22_Click(Me.m22, New System.EventArgs())

    End Sub

    Public Sub P23_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles P23.Click
        Me.m17_Click(Me.m17, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The button's position in the toolbar, not its name, selects the handler; index 7 has no
    ''' case, so clicking it does nothing here.
    ''' </summary>
    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Toolbar1_Button1.Click, _Toolbar1_Button2.Click, _Toolbar1_Button3.Click, _Toolbar1_Button4.Click, _Toolbar1_Button5.Click, _Toolbar1_Button6.Click, _Toolbar1_Button7.Click, _Toolbar1_Button8.Click, _Toolbar1_Button9.Click, _Toolbar1_Button10.Click

        Dim Button As System.Windows.Forms.ToolStripItem = CType(eventSender, System.Windows.Forms.ToolStripItem)

        Select Case Button.Owner.Items.IndexOf(Button)
            Case 0
                m11_Click(m11, New System.EventArgs())
            Case 1
                m13_Click(m13, New System.EventArgs())
            Case 2
                m14_Click(m14, New System.EventArgs())
            Case 3
                m21_Click(M21, New System.EventArgs())
            Case 4
                m21B_Click(m21B, New System.EventArgs())
            Case 5
                m21C_Click(m21C, New System.EventArgs())
            Case 6
                m22_Click(m22, New System.EventArgs())
            Case 8
                m19_Click(m19, New System.EventArgs())
            Case 9
                m17_Click(m17, New System.EventArgs())
        End Select
    End Sub

    ''' <summary>
    ''' Sets command state from the selection: opening is allowed only when exactly one row is
    ''' selected, while removal is enabled whenever the list has items. With no row selected, the
    ''' open commands keep their previous state.
    ''' </summary>
    Private Sub LMouseUpSub()
        ' g_LoadSW1 is cleared while the selection state is updated and restored before
        ' returning, so the SizeChanged handler keeps working afterwards.
        Dim prevLoadSW1 As Boolean = g_LoadSW1
        g_LoadSW1 = False

        Dim SelCount As Integer
        Dim i As Integer

        If Me.ListView1.Items.Count = 0 Then
            g_LoadSW1 = prevLoadSW1
            Exit Sub
        End If

        SelCount = 0
        For i = 0 To Me.ListView1.Items.Count - 1
            If Me.ListView1.Items(i).Selected Then
                SelCount = SelCount + 1
            End If
        Next

        'ここまで
        If SelCount > 1 Then
            Me.Toolbar1.Items(9).Enabled = False
            Me.m23.Enabled = False
            Me.P23.Enabled = False
        ElseIf SelCount = 1 Then
            Me.Toolbar1.Items(9).Enabled = True
            Me.m23.Enabled = True
            Me.P23.Enabled = True
        End If


        Me.Toolbar1.Items(6).Enabled = True
        Me.m22.Enabled = True
        Me.P22.Enabled = True

        g_LoadSW1 = prevLoadSW1
    End Sub

    ''' <summary>
    ''' Refreshes the status-bar clock on each tick; the date label set in Shown is not updated
    ''' here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ToolStripStatusLabel3.Text = System.DateTime.Now.ToShortTimeString
    End Sub

    ''' <summary>
    ''' Columns take 3/10, 5/10, 1/10 and 1/10 of the list width, each less one pixel, so a
    ''' 600-pixel list gives 179, 299, 59 and 59. g_LoadSW1 is set only at the end of
    ''' Frm_初期画面_Shown, after the four columns exist, so resizes before that skip this block.
    ''' </summary>
    Private Sub Frm_初期画面_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If g_LoadSW1 Then
            ' 縮小ダイアログフレーム
            ListView1.Columns(0).Width = CInt(Int(ListView1.Width * 3 / 10) - 1)
            ListView1.Columns(1).Width = CInt(Int(ListView1.Width * 5 / 10) - 1)
            ListView1.Columns(2).Width = CInt(Int(ListView1.Width / 10) - 1)
            ListView1.Columns(3).Width = CInt(Int(ListView1.Width / 10) - 1)

            ' The current window size is kept in the shared g_Width and g_Height.
            g_Width = Me.Width
            g_Height = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the four columns from the current list width and sets the empty-list command state.
    ''' It then stamps the date and time into the status bar, attaches the context menu, and finally
    ''' sets g_LoadSW1 so resizing may adjust the columns.
    ''' </summary>
    Private Sub Frm_初期画面_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim i As Integer

        ListView1.Columns.Clear()
        ' CInt rounds halves to even. At a width of 600, the raw widths 178.5, 298.5, 58.5 and
        ' 58.5 become 178, 298, 58 and 58, one pixel narrower than Frm_初期画面_SizeChanged gives for
        ' the same width.
        ListView1.Columns.Add("", "ﾌｧｲﾙ名", CInt(ListView1.Width * 3 / 10 - 1.5))
        ListView1.Columns.Add("", "ﾌｫﾙﾀﾞ名", CInt(ListView1.Width * 5 / 10 - 1.5))
        ListView1.Columns.Add("", "ｻｲｽﾞ", CInt(ListView1.Width / 10 - 1.5))
        ListView1.Columns.Add("", "結果", CInt(ListView1.Width / 10 - 1.5))
        ListView1.SmallImageList = ImageList1
        ListView1.View = System.Windows.Forms.View.Details

        If Me.ListView1.Items.Count = 0 Then
            Me.m14.Enabled = False
            Me.m16.Enabled = False
            Me.m19.Enabled = False
            Me.m22.Enabled = False
            Me.m23.Enabled = False

            Me.Toolbar1.Items(2).Enabled = False

            For i = 6 To 9
                Me.Toolbar1.Items(i).Enabled = False
            Next

            If g_SwVer > 25 Then
                Me.Toolbar1.Items(5).Visible = False
            End If
        End If

        ' Whatever the list holds, versions above 25 hide m4, m21C and toolbar item 5.
        If g_SwVer > 25 Then
            Me.m4.Visible = False
            Me.m21C.Visible = False
            Me.Toolbar1.Items(5).Visible = False
        End If
        ToolStripStatusLabel2.Text = System.DateTime.Now.ToShortDateString
        ToolStripStatusLabel3.Text = System.DateTime.Now.ToShortTimeString

        'ContextMenuの設定
        ListView1.ContextMenuStrip = ContextMenuStrip1
        g_SHOW = False

        'フラグ
        g_LoadSW1 = True

        If g_SwVer > 25 Then
            'WPDM追加メニュー	ソリューガイド（ＷＰＤＭ）連携登録版では操作不要
            ListView1.ContextMenuStrip.Items.Item(2).Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Printing needs at least one row. Frm_Main is pointed at this form before the modal
    ''' Frm_PrintSet dialog opens.
    ''' </summary>
    Private Sub m19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m19.Click
        '図面印刷
        Dim frm_PS As New Frm_PrintSet

        If Me.ListView1.Items.Count = 0 Then
            MsgBox("ファイルを選択して下さい。", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Frm_Main = Me
        frm_PS.ShowDialog()

    End Sub

    ''' <summary>
    ''' Any column header toggles between ascending and descending order. With no ListViewItemSorter
    ''' set in this code, the built-in ordering compares item text, so rows sort by file name. The
    ''' add and load handlers reset Sorting to None so new rows keep their insertion order.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        If ListView1.Sorting = SortOrder.Ascending Then
            ListView1.Sorting = SortOrder.Descending
        Else
            ListView1.Sorting = SortOrder.Ascending
        End If
        ListView1.Sort()
    End Sub

    Private Sub m4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m4.Click
        Dim frmT As New frmLogin2
        frmT.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only file drops are accepted, showing the Copy effect; anything else shows no-drop.
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filtering, splitting and size formatting as m21_Click, but does not write the
    ''' dropped folder to SetDefault.ini.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim filePath As String() = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim i As Integer
        Dim fpath As String
        Dim fname As String
        Dim fsize As Double
        Dim pos As Integer
        Dim P21 As System.Windows.Forms.ListViewItem
        Dim inputfilename As String


        For i = 0 To filePath.Length - 1
            inputfilename = Replace(filePath(i), "/", "\") ' Mono gives "/" paths: the list keeps the host's "\"


            If NameIsForDrawingFile(System.IO.Path.GetFileName(inputfilename)) = False Then
                GoTo NextLoop
            End If

            pos = InStrRev(inputfilename, "\")
            fpath = Strings.Left(inputfilename, pos - 1)
            fname = Strings.Right(inputfilename, Len(inputfilename) - pos)


            If ListView1.Items.Count = 0 Then
                Label3.Text = "[新規印刷セット]"

            End If

            P21 = ListView1.Items.Add(fname, 1)

            If P21.SubItems.Count > 1 Then
                P21.SubItems(1).Text = (fpath)
            Else
                P21.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, fpath))
            End If

            fsize = FileLen(inputfilename) / 1024
            If P21.SubItems.Count > 2 Then
                P21.SubItems(2).Text = FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"
            Else
                P21.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, FormatNumber(fsize, 0, TriState.False, TriState.False, TriState.True) & "　KB"))
            End If
NextLoop:
        Next
        ListView1.Refresh()

        If ListView1.Items.Count Then
            Me.m14.Enabled = True
            Me.m16.Enabled = True
            Me.m19.Enabled = True
            Me.m22.Enabled = True
            Me.m23.Enabled = True
            With Me.Toolbar1.Items
                For i = 0 To 9
                    .Item(i).Enabled = True
                Next

                If g_SwVer > 25 Then
                    .Item(5).Visible = False
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks the extension without regard to case and rejects a ~$ prefix: "P1.slddrw" passes,
    ''' while "~$P1.SLDDRW" and "P1.slddrw.bak" fail. The file itself is never read.
    ''' </summary>
    Private Function NameIsForDrawingFile(ByVal name As String) As Boolean
        ' This is a function to raise the confidence that the user is providing a valid drawing file.
        ' We don't guarantee that it is a real file, just give a higher confidence that it might be.

        Return UCase(System.IO.Path.GetExtension(name)) = ".SLDDRW" _
                    And Strings.Left(name, 2) <> "~$"
    End Function
End Class
