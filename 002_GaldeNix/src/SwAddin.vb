' Registers a SolidWorks add-in with COM. When SolidWorks loads it, the add-in checks the host
' version and a license before adding a drawing utility menu. RegisterFunction and
' UnregisterFunction write and delete the add-in's registry keys, using the metadata in
' SwAddinAttribute at the end of the file. ConnectToSW must succeed for the menu to exist. The
' menu then calls PririmexASText by name through the callback object set with
' SetAddinCallbackInfo, and DisconnectFromSW removes the same menu entries.
Option Explicit On

Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

<System.Runtime.InteropServices.Guid("9224CCDA-A676-4d67-9B19-12EDABDC6C24")> _
<SwAddinAttribute(Description:="SWASText description", Title:="GaldeNix", LoadAtStartup:=True)> _
<System.Runtime.InteropServices.ComVisible(True)> _
Partial Public Class SwAddin

    Implements SolidWorks.Interop.swpublished.SwAddin
    ' MENU項目などのID
    Dim WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager

    ''' <summary>
    ''' Cookie that SolidWorks passes to ConnectToSW; it identifies this add-in when registering the
    ''' callback object and both menu items.
    ''' </summary>
    Dim addinID As Integer
    ''' <summary>
    ''' Documents that already have handlers; AttachEventHandlers and SldWorks_DocumentLoadNotify
    ''' check it so a document is not attached twice.
    ''' </summary>
    Dim openDocs As Hashtable
    '' イベントユーザー定義
    Dim SwEventPtr As SldWorks

    Public ReadOnly Property SwApp() As SldWorks
        Get             '読み込み専用
            Return iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As ICommandManager
        Get             '読み込み専用
            Return iCmdMgr
        End Get
    End Property

    <System.Runtime.InteropServices.ComRegisterFunctionAttribute()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim addinAttr As SwAddinAttribute = Nothing
        ' The metadata comes from the SwAddin class's own attribute, while the key names come from
        ' the GUID of the type that COM passes in as t.
        Dim attributes() As Object = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        If attributes.Length > 0 Then
            addinAttr = CType(attributes(0), SwAddinAttribute)
        End If

        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine

        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        ' The machine-wide key lists the add-in with its title and description, and its default
        ' value is set to 0.
        Dim addinkey As Microsoft.Win32.RegistryKey = hklm.CreateSubKey(keyname)
        addinkey.SetValue(Nothing, 0)
        addinkey.SetValue("Description", addinAttr.Description)
        addinkey.SetValue("Title", addinAttr.Title)
        addinkey.Close()

        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        ' The default value of the per-user startup key holds LoadAtStartup as a DWord, which
        ' decides whether the add-in loads when SolidWorks starts.
        addinkey = hkcu.CreateSubKey(keyname)
        addinkey.SetValue(Nothing, addinAttr.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        addinkey.Close()
    End Sub

    <System.Runtime.InteropServices.ComUnregisterFunctionAttribute()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        ' Deletes exactly the two keys that RegisterFunction created, built from the same GUID
        ' strings.
        hklm.DeleteSubKey(keyname)

        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        hkcu.DeleteSubKey(keyname)
    End Sub

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = CType(ThisSW, SldWorks)
        'マクロ判別用にセット
        ASText.swApplication = ThisSW

        ' The cookie is stored before SetAddinCallbackInfo so that the callback object and the
        ' menu items below are tied to this add-in; menu callbacks such as PririmexASText are then
        ' resolved on Me.
        addinID = Cookie

        Dim dLimitDate As Date
        dLimitDate = CDate("2010/03/01")

        '' イベント用
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)
        '   'SldWorksのメッセージ設定	
        Dim SWRevNo As String
        Dim SWVer As Double
        Dim Msg As String
        '   SWバージョン取得
        SWRevNo = CStr(iSwApp.RevisionNumber)
        ' The major version is the first two characters of RevisionNumber. A revision string
        ' starting with 31 yields 31, which is inside the accepted range of 30 to 32, while 29 or
        ' 33 is rejected.
        SWVer = Val(Left(SWRevNo, 2))

        If SWVer < 30 Or SWVer > 32 Then
            '   ■■認証日付クリアー■■
            Dim MRegistryKey As Microsoft.Win32.RegistryKey
            Dim MRValue As Date
            MRegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)
            If Not (MRegistryKey Is Nothing) Then
                ' The value named 99 holds the time of the last rejection; if it is absent, the
                ' current time is used as the default, so the difference is zero. Both times are
                ' formatted to whole seconds, so the difference is a whole number of seconds.
                MRValue = CStr(MRegistryKey.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                Dim dif As System.TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - MRValue
                ' A rejection that comes 1 to 30 seconds after the previous one returns quietly
                ' with no message. For example, a stored 10:00:00 and a current 10:00:12 give 12
                ' and no dialog, while the same second gives 0 and the dialog is shown.
                If dif.TotalSeconds >= 0.5 And dif.TotalSeconds <= 30 Then
                    MRegistryKey.Close()
                    Return False
                End If
            End If
            '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
            Msg = "現在、使用中のツールはSolidWorks2024対応版です。" & Chr(13) & Chr(13)
            If SWVer = 33 Then
                Msg = Msg & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                Msg = Msg & "未対応バージョンのため、組込を中止します。"
            End If

            ' After the dialog, the current time is written back, which restarts the 30-second
            ' quiet window; the key is created if it did not exist.
            MsgBox(Msg, MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            'SWのバージョン合わずの時はカレントシステム日付を値として登録 最新行
            If Not (MRegistryKey Is Nothing) Then
                MRegistryKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                MRegistryKey.Close()
            Else
                ' 見つからない時は作成し値を登録 
                Dim key As Microsoft.Win32.RegistryKey
                key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                key.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                key.Close()
            End If

            ' Returning False reports to SolidWorks that the connection failed, so no menu is
            ' added.
            Return False
        End If

        '---ここより下個別--------------------
        '------ SWバージョンの正常時にライセンスを問い合わせる
        If MTimeCheck.LicCheck(True) = False Then
            'ライセンス無し
            Return False
        End If

        '-----------下記機能の設定
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "穴寸法ﾃｷｽﾄ編集@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexASText", "", "穴寸法ﾃｷｽﾄ編集", "")
        '--ＳＷ2009バグ対応 これは呼び出しからのＭＭＭＥの取得し他の時も有効化（(SWで設定されるデータは呼び出し側に依存）
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocDRAWING, addinID, "穴寸法ﾃｷｽﾄ編集@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexASText", "", "穴寸法ﾃｷｽﾄ編集", "")
        ' The menu items for the no-document and drawing contexts are added only after both the
        ' version check and the license check pass, and each one calls PririmexASText on the
        ' callback object.
        Return True     '抜ける前にはTrueを返す
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        '------マイメニュー名は自動的に削除される（以下は明示的）---
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "穴寸法ﾃｷｽﾄ編集@ﾕｰﾃｨﾘﾃｨ", "")
        ' Removes the drawing-context entry under the same label as its swDocNONE counterpart,
        ' matching the two AddMenuItem3 calls.
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocDRAWING, "穴寸法ﾃｷｽﾄ編集@ﾕｰﾃｨﾘﾃｨ", "")
        Return True     '抜ける前にはTrueを返す
    End Function

    '-------------ユーザー定義 ------------
    '新規メニュー定義例
    Public Sub PririmexASText()          '穴寸法ﾃｷｽﾄ編集
        ' The license is checked again on every menu click, passing False instead of the True used
        ' at connect time; if the check fails, the editor is not opened.
        If MTimeCheck.LicCheck(False) = False Then
            'ライセンスエラー
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        ASText.ASTHen()
        Exit Sub
    End Sub

    Public Sub AttachSWEvents()

    End Sub

    ' ドキュメントイベントハンドラの接続
    Sub AttachEventHandlers()
        AttachSWEvents()

        'オープン中の各ドキュメントにイベントハンドラを設定する
        Dim swModelDoc As ModelDoc2
        ' Walks the open document list from GetFirstDocument through GetNext and attaches only to
        ' documents not yet in openDocs.
        swModelDoc = iSwApp.GetFirstDocument()
        While Not swModelDoc Is Nothing
            If Not openDocs.Contains(swModelDoc) Then
                AttachModelDocEventHandler(swModelDoc)
            End If
            swModelDoc = swModelDoc.GetNext()
        End While
    End Sub

    Function AttachModelDocEventHandler(modDoc As ModelDoc2) As Boolean

    End Function

    Sub DetachModelEventHandler(modDoc As ModelDoc2)

    End Sub

    ' フォーカス変更時に呼び出される
    Function SldWorks_ActiveDocChangeNotify() As Integer

    End Function

    '　ドキュメントオープン時にイベントハンドラを接続する
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, _
                        ByVal docPath As String) As Integer
        Dim swModelDoc As ModelDoc2

        'オープン中の各ドキュメントにイベントハンドラを設定する
        swModelDoc = iSwApp.GetFirstDocument()
        While Not swModelDoc Is Nothing
            ' Only the document whose title matches the loaded title is considered, so other open
            ' documents are left as they are.
            If swModelDoc.GetTitle() = docTitle Then
                If Not openDocs.Contains(swModelDoc) Then
                    AttachModelDocEventHandler(swModelDoc)
                End If
            End If
            swModelDoc = swModelDoc.GetNext()
        End While

    End Function

    ' 新規ドキュメントにイベントハンドラを接続する
    Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, _
                    ByVal templateName As String) As Integer

    End Function

    '新規シェープ作成時
    '-----------100x100x100 (MM)キューブ作成------------------------------------------------
    Sub CreateCube()

        Dim boolstatus As Boolean
        Dim longstatus As Integer, longwarnings As Integer

        Dim Part As ModelDoc2                                          '---デフォルトテンプレート取得
        Dim TemplateName As String
        ' The part is created from the user's default part template. The sketch and extrusion
        ' sizes below are in meters, so 0.1 gives a rectangle with its far corner 100 mm from the
        ' origin and a depth of 100 mm.
        TemplateName = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)

        '---新規パーツ作成
        Part = iSwApp.NewDocument(TemplateName, swDwgTemplates_e.swDwgTemplateA2size, 0, 0)

        '---キューブ作成
        '---スケッチ挿入
        boolstatus = Part.InsertSketch2(True)

        '---長方形スケッチ作成
        boolstatus = Part.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        Dim Feature As FeatureManager                                 'フィーチャマネージャ定義
        ' FeatureExtrusion works on the sketch left active by InsertSketch2, using a blind end
        ' condition with a depth of 0.1.
        Feature = Part.FeatureManager

        '---押出し成形スケッチ作成
        Feature.FeatureExtrusion(True, False, False, swEndConditions_e.swEndCondBlind, swEndConditions_e.swEndCondBlind, 0.1, 0, False, False, _
                                    False, False, 0, 0, False, False, False, False, True, False, False)


    End Sub


End Class


''' <summary>
''' Carries the add-in's title, description and startup flag; RegisterFunction reads the first
''' instance found on SwAddin and copies these fields into the registry, with empty strings and
''' False as the defaults.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Friend Class SwAddinAttribute

    Inherits Attribute
    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Noop()
    End Sub

End Class
