' What 015 lacked, written for the kit (not a stand-in): the kit's own module. swApplication and g_SWVer as the
' add-in sets them; AllAddin / AllAddinOff load or unload through the host every kit tool found as F_Manual finds
' them; Lkcheck and Henkyaku go to the licence library (btm64si.dll), which is absent here and so refuses.
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks

Public Module Ckit
    Public swApplication As SldWorks
    Public g_SWVer As String

    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean

    ''' <summary>The kit tools of F_Manual, in its order: folder (and DLL) name and manual label.</summary>
    Public ReadOnly ToolNames() As String = {"EvmeTec", "GalvaRa", "RalbeRix", "Pririmex_SWProperty", "EvriTix", "BrivoRio", "Pririmex_SWASaiban", "DraviNo", "DorvaTra", "VeldeTra", "DalleRex", "CydeBex", "Pririmex_SWKousei", "Pririmex_SWEBCS", "GaldeNix"}
    Public ReadOnly ToolLabels() As String = {"流用コピー", "コンフィギュレーション分解", "プロパティ管理", "プロパティ編集", "公差設定", "レイヤ振分", "自動採番", "プロパティ別名保存", "連続変換", "連続印刷", "TIFF変換捺印", "スケッチ作成", "構成編集", "簡易コストシミュレーション", "穴寸法テキスト編集"}

    ''' <summary>Each kit tool present as {label, DLL path}: the tools under the kit root (two folders above this
    ''' add-in's own), then the registry entries "07" to "36" ("label,path").</summary>
    Public Function KitTools() As List(Of String())
        Dim list As New List(Of String())
        Dim root As String = IO.Path.GetDirectoryName(IO.Path.GetDirectoryName(My.Application.Info.DirectoryPath))
        For i = 0 To ToolNames.Length - 1
            Dim dll As String = IO.Path.Combine(root, ToolNames(i), "addins", ToolNames(i) & ".dll")
            If Dir(dll) <> "" Then list.Add({ToolLabels(i), dll})
        Next
        Dim kRegistry As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", False)
        If kRegistry Is Nothing Then Return list
        For i = 7 To 36
            Dim v As String = kRegistry.GetValue(Format(i, "00"), "")
            Dim p As Integer = InStr(v, ",")
            Dim dll As String = Mid(v, p + 1)
            If dll <> "" AndAlso Dir(dll) <> "" Then list.Add({If(p > 0, Left(v, p - 1), ""), dll})
        Next
        Return list
    End Function

    '全ツールアドイン
    Public Sub AllAddin()
        For Each t In KitTools()
            swApplication.LoadAddIn(t(1))
        Next
    End Sub

    '全ツール解除
    Public Sub AllAddinOff()
        For Each t In KitTools()
            swApplication.UnloadAddIn(t(1))
        Next
    End Sub

    '残期間表示: the licence library's countdown dialog
    Public Sub Lkcheck()
        Try
            If sShowCountDownDialog(MTimeCheck.PROGRAM_ID, "0") Then Exit Sub
        Catch ex As Exception
        End Try
        MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
    End Sub

    'ライセンス返却: the return itself is the licence library's, whose entry is not known here; only its check is.
    Public Sub Henkyaku()
        If Not MTimeCheck.LicCheck(False) Then
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
        End If
    End Sub
End Module
