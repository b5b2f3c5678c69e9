Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports System.Runtime.InteropServices
Imports DorvaTra.GetIniInfo

<ComVisible(True)> _
<Guid("8DC747BF-64EA-4c2f-840D-8E5209E514C5")> _
<SwAddinAttribute(Description:="SWRH description", Title:="DorvaTra", LoadAtStartup:=True)> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin
    '// Partial（部分クラス宣言）/Partial（部分クラスメソッド）　宣言（存在する / 存在しない）

    ' /////////////////////////////////////////////////////////////////////////////////////
    '  SW アドイン宣言
    '  SolidWorks Addin基本パラメータ　管理
    ' /////////////////////////////////////////////////////////////////////////////////////
    '  共通起動プログラム
    Private WithEvents iSwApp As SldWorks
    Private iCmdMgr As ICommandManager
    ''' <summary>
    ''' Cookie that the host passes to ConnectToSW; it is handed back to SetAddinCallbackInfo and
    ''' AddMenuItem3 so the host can route menu callbacks to this instance.
    ''' </summary>
    Private addinID As Integer
    ''' <summary>
    ''' Documents found here with Contains are skipped when event handlers are attached, so the same
    ''' document is not hooked twice.
    ''' </summary>
    Private openDocs As Hashtable
    ' イベントハンドラ
    Private SwEventPtr As SldWorks


    ''' <summary>
    ''' Returns the host object stored by ConnectToSW, or Nothing before the add-in has connected.
    ''' </summary>
    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As ICommandManager
        Get
            Return iCmdMgr
        End Get
    End Property

#Region "Public Methods"
    ' /////////////////////////////////////////////////////////////////////////////////////
    '  SW アドイン実装登録
    '  1.ConnectToSW アドインを登録
    '  2.DisconnectFromSW アドイン削除
    ' /////////////////////////////////////////////////////////////////////////////////////
    <ComRegisterFunction()> _
  Public Shared Sub RegisterFunction(ByVal t As Type)

        ' Runs when the assembly is registered for COM. It writes the add-in key under HKLM, which
        ' holds the description and title, and the startup key under HKCU. Writing under HKLM
        ' needs rights to that hive.
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        ' The attribute values are read from the SwAddin class declaration, not from t.
        Dim attrs As Object() = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        Dim addinAttr As SwAddinAttribute = Nothing
        If attrs.Length > 0 Then
            addinAttr = CType(attrs(0), SwAddinAttribute)
        End If

        ' The key ends in the GUID of t wrapped in braces. For this class that is
        ' ...\Addins\{8dc747bf-64ea-4c2f-840d-8e5209e514c5}, because Guid.ToString gives lowercase
        ' hyphenated text.
        Dim addinkey As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        Dim addinSubkey As Microsoft.Win32.RegistryKey = hklm.CreateSubKey(addinkey)
        addinSubkey.SetValue(Nothing, 0)
        addinSubkey.SetValue("Description", addinAttr.Description)
        addinSubkey.SetValue("Title", addinAttr.Title)
        addinSubkey.Close()

        addinkey = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        addinSubkey = hkcu.CreateSubKey(addinkey)
        ' LoadAtStartup is stored as a DWord, so True is written as 1.
        addinSubkey.SetValue(Nothing, addinAttr.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        addinSubkey.Close()

    End Sub

    ''' <summary>
    ''' Deletes the two keys that RegisterFunction created. DeleteSubKey throws if a key is already
    ''' gone.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Dim addinkey As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        hklm.DeleteSubKey(addinkey)

        addinkey = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        hkcu.DeleteSubKey(addinkey)
    End Sub

    ''' <summary>
    ''' Called by the host on load. It stores the host object, registers this instance for
    ''' callbacks, rejects unsupported revisions, checks the license and then adds the menu entries.
    ''' Returning False tells the host not to keep the add-in loaded.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW

        GetIniInfo.swApplication = CType(ThisSW, SldWorks)

        iSwApp = CType(ThisSW, SldWorks)

        addinID = Cookie

        Dim dateLastCheck As Date = "2010/03/01"
        Dim key As Microsoft.Win32.RegistryKey
        Dim StringStartRun As String
        Dim dateStartRun As Date
        Dim StringVerNum As String
        Dim timediff As TimeSpan
        Dim msgx As String

        '// SW アプリ側にコールバック関数を追加
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)


        '起動確認
        StringVerNum = iSwApp.RevisionNumber
        ' Takes the major revision from the first two characters. For example, "31.0.0" gives 31.
        ' Only 30 to 32 pass the check below; every other value refuses the load.
        ConvertFile.SWVer = Val(Left(StringVerNum, 2))
        'SW2020以降削除
        If (ConvertFile.SWVer < 30 Or ConvertFile.SWVer > 32) Then
            '// 2020.06.08 added-start
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(
              "Software\CKIT\BTKIT0010100SWCK2010", True)

            '// すでにメッセージが表示されているかチェック
            If key IsNot Nothing Then
                ' Reads the time of the last refusal message. When value "99" is absent, the
                ' current time is returned instead. The difference is then about 0, which is below
                ' 0.5, so the message is shown.
                StringStartRun = key.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                dateStartRun = CType(StringStartRun, DateTime)
                timediff = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dateStartRun
                ' If the last message appeared between 0.5 and 30 seconds ago, the load is refused
                ' silently, so repeated load attempts do not repeat the dialog. For example, a
                ' stamp of 10:00:00 and a current time of 10:00:12 give 12 s, so no message is
                ' shown.
                If (timediff.TotalSeconds >= 0.5 And timediff.TotalSeconds <= 30) Then
                    key.Close()
                    ConnectToSW = False
                    Exit Function
                End If
            End If
            ' // 2020.06.08 added-end

            msgx = "現在、使用中のツールはSolidWorks2024対応版です。" + vbCr + vbCr
            ' Revision 33 gets its own wording. Every other unsupported revision gets the general
            ' text.
            If ConvertFile.SWVer = 33 Then
                msgx = msgx + "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                msgx = msgx + "未対応バージョンのため、組込を中止します。"

            End If
            MsgBox(msgx, vbExclamation, "ＣＡＤ便利ツール")

            '// 2020.06.08 added-start
            If key IsNot Nothing Then
                ' Stamps the time of this message so that the 30-second window above can suppress
                ' the next one.
                key.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                key.Close()
            Else
                Dim newkey As Microsoft.Win32.RegistryKey
                newkey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
                  "Software\CKIT\BTKIT0010100SWCK2010")
                newkey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                newkey.Close()
            End If
            '// 2020.06.08 added-end

            ConnectToSW = False
            Exit Function
        End If

        ' /////////////////////////////////////////////////////////////////////////////////////
        '  Addinアドイン起動前に、ライセンスチェック実行
        '  ライセンスは、標準規定のライセンス方式（標準化された機能から、ライセンス） 01
        '  
        '  MTimeCheckルーチン
        '     1.システムエラーになった場合には、レジストリに以下の情報を記録
        '       Software\CKIT\BTKIT0010100SWCK2010 で、取得したライセンスの状態を確認し、不良の場合には、アドイン起動を禁止する
        ' /////////////////////////////////////////////////////////////////////////////////////
        If MTimeCheck.LicCheck(True) = False Then
            ' With the argument True, a failed license check refuses the load without any message
            ' here. PririmexRH shows a message for its own check.
            ConnectToSW = False
            Exit Function
        End If

        '共通起動 add ad------------------
        ' // Add the menu item to the Tools menu
        '//  SWアドイン専用起動

        iSwApp.AddMenuItem3(3, addinID, "連続変換@ﾕｰﾃｨﾘﾃｨ", 0, _
                            "PririmexRH", "", _
                            "連続変換", "")

        '//  SWアドイン専用起動

        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "連続変換@ﾕｰﾃｨﾘﾃｨ", 0, _
                  "PririmexRH", "", _
                  "連続変換", "")

        ConnectToSW = True

    End Function

    ''' <summary>
    ''' Removes the menu entry from both document states under which ConnectToSW added it.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW

      '// SWアドイン専用起動
      iSwApp.RemoveMenu(swDocumentTypes_e.swDocDRAWING, _
                        "連続変換@ﾕｰﾃｨﾘﾃｨ", "")

        '// SWアドイン専用起動
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, _
          "連続変換@ﾕｰﾃｨﾘﾃｨ", "")


        DisconnectFromSW = True

    End Function
#End Region

    ' /////////////////////////////////////////////////////////////////////////////////////
    '  SWアドイン　コマンド実装　登録
    '  共通起動としてのプログラム
    '  ツール-ユーティリティメニュー -連続変換 クリック
    ' /////////////////////////////////////////////////////////////////////////////////////
#Region "メニュー起動関数"
    ''' <summary>
    ''' Menu callback named in AddMenuItem3. It repeats the license check on each click, then opens
    ''' the main form modally.
    ''' </summary>
    Public Sub PririmexRH()

        ' /////////////////////////////////////////////////////////////////////////////////////
        '  BIT0010200　連続変換起動前に、ライセンスチェック実行
        '  ライセンスは、標準規定のライセンス方式（標準化された機能から、ライセンス） 01
        '  
        '  MTimeCheckルーチン
        ' 　 1.システムエラーになった場合には、レジストリに以下の情報を記録
        ' 　   Software\CKIT\BTKIT0010100SWCK2010 で、取得したライセンスの状態を確認し、不良の場合には、起動を禁止する
        ' /////////////////////////////////////////////////////////////////////////////////////
        If MTimeCheck.LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        Else
            '//　読み込みなしによるバージョン確認
            g_LoadSW1 = False

            ' 起動　ウインドウの大きさ指定
            If g_Height > 0 And g_Width > 0 Then
            ' The size is restored only when both values are positive. That is only after a
            ' previous session's resize saved them, because the list form's SizeChanged handler
            ' writes g_Width and g_Height.
            Frm_Main.Height = g_Height
            Frm_Main.Width = g_Width
            End If

            ' 起動　時のリストビュークリア
            Frm_Main.ListView1.Items.Clear()
            ' Clears any sort left from a previous session so that items show in insertion order.
            Frm_Main.ListView1.Sorting = Windows.Forms.SortOrder.None

            ' Blocks until the form closes, so this callback does not return while the form is
            ' open.
            Frm_Main.ShowDialog()
        End If

    End Sub
#End Region

    ' ドキュメントイベントハンドラ
#Region "Event Methods"
    ' /////////////////////////////////////////////////////////////////////////////////////
    '  イベント動作関数
    ' /////////////////////////////////////////////////////////////////////////////////////
    Public Sub AttachEventHandlers()
        ' Walks every open document with GetFirstDocument and GetNext, so documents opened before
        ' the add-in connected are also covered.
        AttachSWEvents()
        ' Listen for events on all currently open docs
        Dim modDoc As ModelDoc2
        modDoc = iSwApp.GetFirstDocument()

        While Not modDoc Is Nothing
            If Not openDocs.Contains(modDoc) Then
                AttachModelDocEventHandler(modDoc)
            End If
            modDoc = modDoc.GetNext()
        End While

    End Sub

    ' The template's hookup of the host's events (called by AttachEventHandlers); no host event is handled here.
    Private Sub AttachSWEvents()
    End Sub

    Public Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean
    End Function

    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)
    End Sub

    Public Function SldWorks_ActiveDocChangeNotify() As Integer
    End Function

    ''' <summary>
    ''' Matches the loaded document by title and hooks any match that openDocs does not already
    ''' hold. The return value is left at its default of 0.
    ''' </summary>
    Public Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer

        Dim nextModDoc As ModelDoc2
        nextModDoc = iSwApp.GetFirstDocument()
        While Not nextModDoc Is Nothing
            ' The comparison is by title only, so every open document with that title is matched.
            If nextModDoc.GetTitle() = docTitle Then
                If Not openDocs.Contains(nextModDoc) Then
                    Me.AttachModelDocEventHandler(nextModDoc)
                End If
            End If
            nextModDoc = nextModDoc.GetNext()
        End While

    End Function

    Public Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer
    End Function
#End Region

End Class
