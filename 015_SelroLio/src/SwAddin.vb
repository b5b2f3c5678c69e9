' Hooks this add-in into SolidWorks. COM registration writes the registry keys the host reads to
' list and auto-load it, and ConnectToSW decides whether the add-in stays loaded. ConnectToSW
' first gates on the host's major revision. Only if the license check then passes does it build
' the kit and utility menus, whose callback name strings resolve to the Sub routines below through
' the object passed to SetAddinCallbackInfo. Those routines hand work to Ckit or open modal forms,
' and DisconnectFromSW removes the menu entries by the same item@menu strings.
Option Strict Off
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.swconst
Imports Microsoft.Win32

<SwAddinAttribute( _
 Description:="SWCollectionKit description", _
 Title:="Pririmex_SWCollectionKit", _
 LoadAtStartup:=True)> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.Guid("3B96BB8E-8817-465f-93F4-A35F2F361F43")> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin


    ''' <summary>
    ''' Host application, assigned in ConnectToSW; the menu, revision, document and cube code all
    ''' read it, so none of that works before connection.
    ''' </summary>
    Private WithEvents iSwApp As SolidWorks.Interop.sldworks.SldWorks
    Private iCmdMgr As SolidWorks.Interop.sldworks.ICommandManager
    ''' <summary>
    ''' Cookie SolidWorks passes to ConnectToSW; SetAddinCallbackInfo and every AddMenuItem3 call
    ''' hand it back so the host ties menu callbacks to this instance.
    ''' </summary>
    Dim addinID As Integer
    ''' <summary>
    ''' Documents that already have handlers; both document walks consult it so a document is not
    ''' attached twice.
    ''' </summary>
    Dim openDocs As Hashtable
    Dim SwEventPtr As SldWorks
    Private WithEvents SwPartdoc As SolidWorks.Interop.sldworks.PartDoc
    Private WithEvents SwAssemblydoc As SolidWorks.Interop.sldworks.AssemblyDoc
    Private WithEvents swModelView1 As SolidWorks.Interop.sldworks.ModelView
    Private WithEvents swModelView2 As SolidWorks.Interop.sldworks.ModelView
    Dim m_ChgConfbret As Boolean
    Dim m_ChgConfNamebret As Boolean
    Dim m_ActConfNameStrbret As Boolean
    Dim m_OldConfNameStr As String
    Dim m_DeleteCnt As Short
    Dim m_DelCfNames() As String
    Dim m_ChkDelCfbret As Boolean


    Public ReadOnly Property SwApp() As SolidWorks.Interop.sldworks.SldWorks
        Get
            Return iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As SolidWorks.Interop.sldworks.ICommandManager
        Get
            Return iCmdMgr
        End Get
    End Property

#Region "組込時の処理"

    ''' <summary>
    ''' Runs on COM registration: reads the SwAddinAttribute on this class and writes one
    ''' machine-wide key and one per-user key, both named by the type's GUID in braces.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim attributes() As Object
        attributes = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))

        Dim addinAttr As SwAddinAttribute = Nothing
        If attributes.Length > 0 Then
            addinAttr = CType(attributes(0), SwAddinAttribute)
        End If

        ' Assumes that you know what you are doing in the registry.
        Dim hklm, hkcu As Microsoft.Win32.RegistryKey
        hklm = Microsoft.Win32.Registry.LocalMachine
        hkcu = Microsoft.Win32.Registry.CurrentUser

        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        Dim addinkey As RegistryKey = hklm.CreateSubKey(keyname)
        addinkey.SetValue(Nothing, 0)
        ' Title and Description come straight from the attribute, next to a default value of 0.
        addinkey.SetValue("Description", addinAttr.Description)
        addinkey.SetValue("Title", addinAttr.Title)
        addinkey.Close()

        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString + "}"
        addinkey = hkcu.CreateSubKey(keyname)
        ' LoadAtStartup True is stored as DWord 1 and False as 0 in the per-user startup key.
        addinkey.SetValue(Nothing, addinAttr.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        addinkey.Close()
    End Sub

    ''' <summary>
    ''' Deletes the same two keys RegisterFunction created, built from the same GUID-based names.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString + "}"
        hklm.DeleteSubKey(keyname)
        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString + "}"
        hkcu.DeleteSubKey(keyname)
    End Sub

#End Region

#Region "SolidWorks アドイン インターフェイス メソッド"
    ''' <summary>
    ''' Returning False tells SolidWorks not to keep the add-in; True keeps it loaded.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = ThisSW
        '↓↓PririmexKitのＳＷオブジェクトを参照可能にする----------------- Ver1.0.36追加
        Ckit.swApplication = ThisSW
        '↑↑---------------------------------------------------------

        addinID = Cookie

        Dim swDate As Date
        swDate = "2010/03/01"

        'ライセンス管理用アドインの設定---------------Ver1.0.05
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        Dim stVersion As String
        '↓↓SW2019の組込に対応-----------------------
        stVersion = iSwApp.RevisionNumber
        ' Continues only for major revisions 30 to 32, read from the first two characters:
        ' "31.2.0" gives 31 and continues, while "29.5.0" or "33.0.0" enters the refusal branch.
        If Val(Left(stVersion, 2)) < 30 Or Val(Left(stVersion, 2)) > 32 Then
            '↑↑-------------------------------------------------------------------------------------
            Dim regKey As RegistryKey
            Dim valReturn As String
            Dim dtLkReturn As DateTime
            Dim startReturn As TimeSpan
            regKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If regKey IsNot Nothing Then
                'ライセンス切り替えログアウトの時に設定する
                valReturn = regKey.GetValue("99", "2012/01/01 00:00:00")
                dtLkReturn = CDate(valReturn)
                ' Now is formatted to whole seconds and parsed back, so the span is in whole
                ' seconds. A stamp of 10:00:00 and a time of 10:00:20 give 20, inside the 0 to 30
                ' window, so the add-in declines without a message; at 10:00:45 the message shows
                ' and the stamp is renewed. A negative span also shows the message.
                startReturn = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dtLkReturn
                If startReturn.TotalSeconds >= 0 And startReturn.TotalSeconds <= 30 Then
                    regKey.Close()
                    Return False
                End If
            End If

            Dim FormRevision As String
            FormRevision = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr _
                         & vbCr

            '↓↓SW2019の組込に対応-----------------------
            If Val(Left(stVersion, 2)) = 33 Then
                ' Revision 33 gets its own text; any other out-of-range revision gets the generic
                ' one.
                FormRevision = FormRevision & _
                               "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                FormRevision = FormRevision & _
                               "未対応バージョンのため、組込を中止します。"
            End If
            '↑↑-------------------------------------------------------------------------------------

            MsgBox(FormRevision, vbExclamation, "ＣＡＤ便利ツール")

            ' Stamps the refusal time, so another connect attempt within 30 seconds returns False
            ' without a second message box; the key is created here if the first lookup found
            ' none.
            If regKey IsNot Nothing Then
                regKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regKey.Close()
            Else
                Dim savekey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                savekey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                savekey.Close()
            End If
            Return False
        End If
        'ライセンス管理用アドインの設定---------------Ver1.0.05-S
        If MTimeCheck.LicCheck(True) = True Then
            'ライセンス切り替えリスト
            Dim subMenuNum As Integer 'サブメニューの数
            Dim menus As Object
            ' Reached only after a successful license check. If the license-return item already
            ' exists, both license entries are removed before being re-added, so a repeated
            ' connect does not duplicate them.
            subMenuNum = iSwApp.Frame.GetSubMenuCount(swDocumentTypes_e.swDocNONE, "ｺﾚｸｼｮﾝｷｯﾄ")
            If subMenuNum > 0 Then
                menus = iSwApp.Frame.GetSubMenus(swDocumentTypes_e.swDocNONE, "ｺﾚｸｼｮﾝｷｯﾄ")
                Dim iCount As Integer
                For iCount = 0 To subMenuNum - 1
                    If menus(iCount) = "ライセンス返却" Then
                        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", "")
                        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", "")
                        Exit For
                    End If
                Next
            End If
            ' Each callback string must match a Sub of this class by name; renaming a Sub without
            ' changing its string breaks that menu item.
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "ライセンス返却@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLHenkyaku", "", _
                                "コレクションキットツール", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "残期間表示@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexLkcheck", "", _
                                "コレクションキットツール", "")

            '↓↓全ツール一括オンオフ-----------------Ver1.0.34
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "全ツールアドイン@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexAllAddin", "", _
                             "コレクションキットツール", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "全ツール解除@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexAllAddinOff", "", _
                             "コレクションキットツール", "")
            '↑↑-------------------------------------------------------
            '↓↓アドイン設定-------------------Ver1.0.21-------VER0100
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "@ｺﾚｸｼｮﾝｷｯﾄ", -1, "ExistingCallBackThatDoesNothing", "", _
                                "", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "アドイン設定@ｺﾚｸｼｮﾝｷｯﾄ", -1, "PririmexAddinSet", "", _
                             "コレクションキットツール", "")
            '↑↑--------------------------------------------------------------------
            '↓↓【ヘルプ】マニュアル表示-------------Ver1.0.24--------------Ver1.0.22
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "@ﾕｰﾃｨﾘﾃｨ", -1, "ExistingCallBackThatDoesNothing", "", _
                                "", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", -1, "PririmexDispManual", "", _
                             "コレクションキットツール", "")

            '↓↓SW2019の組込に対応-----------------------
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocASSEMBLY, addinID, "@ﾕｰﾃｨﾘﾃｨ", -1, "ExistingCallBackThatDoesNothing", "", _
                                "", "")
            ' The manual entry is added for assembly, part and drawing documents as well as for
            ' the no-document state, and DisconnectFromSW removes all four.
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocASSEMBLY, addinID, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", -1, "PririmexDispManual", "", _
                             "コレクションキットツール", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocPART, addinID, "@ﾕｰﾃｨﾘﾃｨ", -1, "ExistingCallBackThatDoesNothing", "", _
                                "", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocPART, addinID, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", -1, "PririmexDispManual", "", _
                             "コレクションキットツール", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocDRAWING, addinID, "@ﾕｰﾃｨﾘﾃｨ", -1, "ExistingCallBackThatDoesNothing", "", _
                                "", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocDRAWING, addinID, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", -1, "PririmexDispManual", "", _
                             "コレクションキットツール", "")
            '↑↑------------------------------------------------------

            Dim savekey As RegistryKey
            savekey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            Dim saveSWpath As String
            ' Value 06 records the directory the add-in runs from; it is rewritten only when it
            ' differs from the current one.
            saveSWpath = savekey.GetValue("06", "")
            If saveSWpath <> My.Application.Info.DirectoryPath Then
                savekey.SetValue("06", My.Application.Info.DirectoryPath)
            End If
            savekey.Close()
        End If 'ライセンス管理用アドインの設定---------------Ver1.0.05-E
        ' True is returned whether or not the license check passed, so the add-in stays loaded,
        ' without its menus when the check fails.
        Return True
    End Function

    ''' <summary>
    ''' Removes entries by the item@menu strings and document types used in ConnectToSW; for the
    ''' no-document state the kit menu is removed through its bare @ name.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "@ｺﾚｸｼｮﾝｷｯﾄ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", "")

        '↓↓全ツール一括オンオフ-----------------Ver1.0.31-----VER014
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocASSEMBLY, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocPART, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocDRAWING, "マニュアル表示@ﾕｰﾃｨﾘﾃｨ", "")
        '↑↑-----------------------------------------------------Ver1.0.31-----VER014
        Return True
    End Function


#End Region

    ''' <summary>
    ''' Menu callbacks from here on: each delegates straight to Ckit, which ConnectToSW gave the
    ''' host application.
    ''' </summary>
    Sub PririmexLkcheck() '残日数
        Ckit.Lkcheck()
    End Sub

    Sub PririmexLHenkyaku() 'ライセンス返却
        Ckit.Henkyaku()
    End Sub


    Sub PririmexAllAddin()
        Ckit.AllAddin()
    End Sub

    Sub PririmexAllAddinoff()
        Ckit.AllAddinOff()
    End Sub

    '↓↓アドイン設定---------------Ver1.0.23-CADITS029
    Sub PririmexAddinSet()
        ' Modal, so the menu command returns only after the settings form closes.
        Dim framad As New F_Addin
        framad.ShowDialog()
    End Sub
    '↑↑--------------------------Ver1.0.23-CADITS029

    '↓↓【ヘルプ】マニュアル表示-------------Ver1.0.24--------------Ver1.0.22
    Sub PririmexDispManual() 'マニュアル表示
        ' Stores the major revision in the global g_SWVer before the manual form opens: "31.2.0"
        ' gives "31".
        g_SWVer = CStr(CShort(Left(iSwApp.RevisionNumber(), 2)))
        Dim frmMnl As New F_Manual
        frmMnl.ShowDialog()
    End Sub
    '↑↑---------------------------------Ver1.0.22--------Ver1.0.24


#Region "イベント"

    '-------------------------Assembly events
    Public Sub AttachEventHandlers()


        AttachSWEvents()

        ' Attach events to all currently open documents
        Dim doc As ModelDoc2
        ' Walks every open document through GetFirstDocument and GetNext and attaches handlers
        ' only to those not yet in openDocs.
        doc = iSwApp.GetFirstDocument
        While Not doc Is Nothing
            If Not openDocs.Contains(doc) Then
                AttachModelDocEventHandler(doc)
            End If
            doc = doc.GetNext
        End While

    End Sub

    Public Sub AttachSWEvents()
    End Sub

    Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean


    End Function


    Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub

    Public Function SldWorks_ActiveDocChangeNotify() As Integer

    End Function

    Public Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer

        'DocumentLoadNotify is called after any document is loaded in our existing SW app.

        Dim modDoc As ModelDoc2

        ' Attach events to the open documents with the loaded document's title
        modDoc = iSwApp.GetFirstDocument
        While Not modDoc Is Nothing
            ' Matches by title, since the notification supplies only title and path; each document
            ' with that title that is not yet in openDocs is attached.
            If modDoc.GetTitle = docTitle Then
                If Not openDocs.Contains(modDoc) Then
                    AttachModelDocEventHandler(modDoc)
                End If
            End If
            modDoc = modDoc.GetNext
        End While

    End Function

    Public Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer

    End Function

#End Region

#Region "Helper Methods"

    ''' <summary>
    ''' Builds a cube in a new part from the user's default part template. It draws a rectangle with
    ''' corners (0,0) and (0.1,0.1) in a new sketch, then extrudes it 0.1, all in metres as the
    ''' SolidWorks API uses, giving 100 mm sides.
    ''' </summary>
    Public Sub CreateCube()
        Dim swModel As ModelDoc2
        Dim swFeatMgr As FeatureManager
        Dim partTmpl As String
        partTmpl = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        swModel = iSwApp.NewDocument(partTmpl, swDwgPaperSizes_e.swDwgPaperA2size, 0, 0)
        swModel.InsertSketch2(True)
        swModel.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)
        swFeatMgr = swModel.FeatureManager
        ' Single-direction extrusion with end condition 0 (blind) and depth 0.1; the second depth
        ' of 0.00 applies only to a second direction, which is off here.
        swFeatMgr.FeatureExtrusion(True, _
        False, _
        False, _
        0, _
        0, _
        0.1, _
        0.00, _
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
''' Metadata read by RegisterFunction; with the defaults, an attribute that sets nothing registers
''' empty text and a startup DWord of 0.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Friend Class SwAddinAttribute
    Inherits System.Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False
    Public Sub New()
    End Sub

    Public Sub Reserved()
    End Sub

End Class
