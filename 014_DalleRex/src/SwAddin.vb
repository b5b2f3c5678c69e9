' Registers the add-in class for COM and SolidWorks, connects to a running SolidWorks instance,
' and puts one menu item on drawing documents. RegisterFunction and UnregisterFunction write and
' remove the registry keys that SolidWorks reads at startup. ConnectToSW keeps the application
' object and cookie, refuses to load unless the version number is in range and LicCheck passes,
' then adds the menu item. That menu item calls PririmexTStamp by name, and PririmexTStamp hands
' off to Main once the active document has been saved.
Option Strict Off
Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished


<Guid("F5098ED4-B5F1-4ed6-B5FA-106984BF70F9"),
ComVisible(True),
SwAddinAttribute(Description:="SWTStamp description",
              Title:="DalleRex",
              LoadAtStartup:=True)>
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin
    '// アドインコネクトの設定
    Dim WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager
    ''' <summary>
    ''' Cookie from ConnectToSW, passed back to SolidWorks when the callback target and the menu
    ''' item are registered.
    ''' </summary>
    Dim addinID As Integer
    ''' <summary>
    ''' Documents that already have handlers attached, used as objects to test membership before
    ''' attaching again.
    ''' </summary>
    Dim openDocs As Hashtable

    Dim SwEventPtr As SldWorks
    ''' <summary>
    ''' Major version taken from the first two characters of the revision string; it is also copied
    ''' to mdlVFTiff.G_SWVER.
    ''' </summary>
    Dim swVer As Double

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


#Region " SolidWorks Add-in の登録 "

    ''' <summary>
    ''' Title and Description come from the SwAddinAttribute on this class; LoadAtStartup decides
    ''' the per-user startup flag.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)

        '// アセンブリがCOMに登録された時にこの関数を実行
        '//
        '// Note: 
        '//      関数は管理者権限を利用する必要があり、
        '//      このため、visual studio　環境は管理者権限モードで実行する必要があります。

        Dim guid As String
        Dim addinkey As RegistryKey
        Dim addinkey2 As RegistryKey

        Dim attrs() As Object = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        Dim SWattr As SwAddinAttribute = Nothing
        If attrs.Length > 0 Then
            SWattr = CType(attrs(0), SwAddinAttribute)
        End If

        Dim rk1 As RegistryKey = Registry.LocalMachine
        Dim rk As RegistryKey = Registry.CurrentUser
        ' The key name is the class GUID in braces under the machine-wide Addins key, and it must
        ' match the key that UnregisterFunction deletes.
        guid = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"

        '// SolidWorks Add-in の登録キーに情報を書き込む
        addinkey = rk1.CreateSubKey(guid)
        ' Sets the key's default value to 0 next to the description and title strings.
        addinkey.SetValue(Nothing, 0)
        addinkey.SetValue("Description", SWattr.Description)
        addinkey.SetValue("Title", SWattr.Title)
        addinkey.Close()

        '// SolidWorks Add-in は自動的にロードされる
        guid = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        addinkey2 = rk.CreateSubKey(guid)
        ' Stored as a DWORD, so True is written as a nonzero value and False as 0.
        addinkey2.SetValue(Nothing, SWattr.LoadAtStartup, RegistryValueKind.DWord)
        addinkey2.Close()

    End Sub

    ''' <summary>
    ''' Deletes the same two keys that RegisterFunction created, one under HKLM and one under HKCU.
    ''' </summary>
    <ComUnregisterFunction()> _
   Public Shared Sub UnregisterFunction(ByVal t As Type)

        '// アセンブリがCOMから登録解除された時にこの関数を実行
        '//
        '// Note: 
        '//      関数は管理者権限を利用する必要があり、
        '//      このため、visual studio　環境は管理者権限モードで実行する必要があります。

        Dim guid As String
        Dim rk1 As RegistryKey = Registry.LocalMachine
        Dim rk As RegistryKey = Registry.CurrentUser

        '// SolidWorks Add-in の登録キーから削除する
        guid = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        rk1.DeleteSubKey(guid)

        '// SolidWorks Add-in 自動起動のキーを削除する
        guid = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        rk.DeleteSubKey(guid)
    End Sub

#End Region

#Region " SolidWorks Add-in がSolidWorksにコネクトする時に実行 "
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW

        '// SolidWorks 起動時にこの関数が実行される
        iSwApp = ThisSW
        Dim swMessage As String
        ' The cookie must be stored before SetAddinCallbackInfo, which registers this object as
        ' the target for callbacks named by string, such as "PririmexTStamp".
        addinID = Cookie

        Dim DtmDate As Date = "2010/03/01"

        '// アドインアイテムの表示　　　※1
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)
        '// 共通変数へのポインタ
        iSLDWORKS = iSwApp


        '■SolidWorksのバージョン取得
        Dim revision As String = iSwApp.RevisionNumber()
        ' Val of the first two characters, so a revision such as "31.2.0" gives 31.
        swVer = Val(Left(revision, 2))
        mdlVFTiff.G_SWVER = swVer

        ' Only versions 30 to 32 go on to the license check; any other value shows a message and
        ' returns False, so the add-in does not load.
        If swVer < 30 Or swVer > 32 Then

            Dim newDy As Date
            Dim CKEY As RegistryKey
            Dim scw_Key As String

            ' This key holds the time of the last refusal under value "99", so the refusal message
            ' is not shown twice in quick succession.
            CKEY = Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)
            If (CKEY IsNot Nothing) Then
                ' If value "99" is missing, the current time is used as the default, so the
                ' difference is about 0 seconds and the message is still shown.
                scw_Key = CKEY.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                DtmDate = scw_Key
                newDy = Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")
                Dim spTime As TimeSpan = newDy - DtmDate
                ' A refusal stored 0.5 to 30 seconds ago skips the message and refuses at once.
                ' For example, a value written 10 seconds earlier gives 10 and returns False
                ' silently.
                If (spTime.TotalSeconds >= 0.5 And spTime.TotalSeconds <= 30) Then
                    CKEY.Close()
                    Return False
                End If
            End If


            ' Version 33 gets its own wording; all other out-of-range versions get the general
            ' message.
            swMessage = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            If swVer = 33 Then
                swMessage = swMessage & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                swMessage = swMessage & "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(swMessage, vbExclamation, "ＣＡＤ便利ツール")

            If (CKEY IsNot Nothing) Then
                CKEY.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                CKEY.Close()
            Else
                Dim subKey As RegistryKey
                subKey = Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                subKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                subKey.Close()
            End If

            Return False
        End If

        ' A failed license check returns False with no message here. On success, the menu item is
        ' added to drawing documents with "PririmexTStamp" as its callback.
        If LicCheck(True) = False Then
            Return False
        End If

        '■ﾒﾆｭｰ及びﾂｰﾙﾊﾞｰの作成
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocDRAWING, addinID, "TIFF/PDF変換捺印@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexTStamp", "", "TIFF/PDF捺印", "")

        ConnectToSW = True
    End Function
#End Region

#Region " SolidWorks Add-in がSolidWorksからデコネクトする時に実行 "
    ''' <summary>
    ''' The menu text and document type must match the AddMenuItem3 call exactly, or the item is not
    ''' removed.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        'アドインの終了時
        'メニュー及び、ツールバーの削除方法

        iSwApp.RemoveMenu(swDocumentTypes_e.swDocDRAWING, "TIFF/PDF変換捺印@ﾕｰﾃｨﾘﾃｨ", "")

        DisconnectFromSW = True

    End Function
#End Region

#Region " SolidWorksのメニューから実行した場合の処理 "

    ' // スタートアップファイル名では日本語が使えないため、ここでコール
    Public Sub PririmexTStamp()

        ' With errors resumed, having no active document leaves FileName unset; it then compares
        ' equal to "" and the save prompt is shown instead of an error.
        On Error Resume Next
        ' //　実行日のチェックをする
        If LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If

        '■起動中のドキュメントを取得
        Dim swModelDoc As SolidWorks.Interop.sldworks.ModelDoc2
        Dim FileName As String

        swModelDoc = iSwApp.ActiveDoc
        FileName = swModelDoc.GetPathName

        If FileName = "" Then
            MsgBox("保存してから実行してください。", vbExclamation, "TIFF/PDF変換捺印")
            Exit Sub
        End If

        ' From here on, any error raised inside Main is reported with its description rather than
        ' ignored.
        On Error GoTo MainError
        Main()

        Exit Sub
MainError:
        MsgBox(Err.Description, vbExclamation, "TIFF/PDF変換捺印")
    End Sub

#End Region


#Region "Command Managerイベントハンドラー "
    ''' <summary>
    ''' Walks the linked list of open documents from GetFirstDocument through GetNext, and skips
    ''' documents already in openDocs.
    ''' </summary>
    Public Sub AttachEventHandlers()

        AttachSWEvents()

        '// 既に開かれているドキュメントにアタッチ
        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()
        While Not swModel Is Nothing
            If openDocs.Contains(swModel) = False Then
                AttachModelDocEventHandler(swModel)
            End If
            swModel = swModel.GetNext()
        End While

    End Sub

    Public Sub AttachSWEvents()

    End Sub

    Public Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean

    End Function


    '// ドキュメントから切り離す
    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub


#End Region

#Region " SolidWorksイベント "
    Public Function SldWorks_ActiveDocChangeNotify() As Integer
        'ドキュメント変更通知
    End Function

    ''' <summary>
    ''' Matches loaded documents by title against docTitle; if two open documents share a title,
    ''' each is checked.
    ''' </summary>
    Public Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer

        'ドキュメントのロード通知
        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()
        While Not swModel Is Nothing
            If swModel.GetTitle = docTitle Then
                If openDocs.Contains(swModel) = False Then
                    AttachModelDocEventHandler(swModel)
                End If
            End If
            swModel = swModel.GetNext()
        End While
    End Function


    Public Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer
        '新規ドキュメント作成通知
    End Function

#End Region

#Region " Create cube macro "
    ''' <summary>
    ''' Creates a part from the user's default part template. The paper size argument has no meaning
    ''' for a part.
    ''' </summary>
    Sub CreateCube()
        ' Create a new part document
        Dim swModel As ModelDoc2
        Dim swFeatMgr As FeatureManager


        Dim PartTemp As String
        PartTemp = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        swModel = iSwApp.NewDocument(PartTemp, swDwgPaperSizes_e.swDwgPaperA2size, 0, 0)

        swModel.InsertSketch2(True)
        ' Corners 0.1 apart in X and Y give a 100 mm square, because API lengths are in metres.
        swModel.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        swFeatMgr = swModel.FeatureManager()
        ' A blind extrusion with depth 0.1 (100 mm) turns the square into a cube.
        swFeatMgr.FeatureExtrusion(True, _
                                     False, _
                                     False, _
                                     swEndConditions_e.swEndCondBlind, _
                                      swEndConditions_e.swEndCondBlind, _
                                      0.1, _
                                      0, _
                                      False, _
                                      False, _
                                      False, _
                                      False, _
                                      0, _
                                      0, _
                                      False, _
                                      False, _
                                      False, _
                                      False, _
                                      True, _
                                      False, _
                                      False)

    End Sub

#End Region

End Class

''' <summary>
''' Read by RegisterFunction through GetCustomAttributes; the defaults apply when a field is not set
''' on the class.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Friend Class SwAddinAttribute
    Inherits System.Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Reserved()
    End Sub

End Class
