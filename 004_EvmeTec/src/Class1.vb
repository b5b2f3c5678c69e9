' Connects a SolidWorks add-in that adds one utility menu command and runs a copy routine when it
' is chosen. ConnectToSW checks the SolidWorks revision and a license before adding the menu item,
' and DisconnectFromSW removes that same item. The shared COM register and unregister functions
' write and delete the registry keys SolidWorks reads to list and auto-load the add-in, taking the
' title and description from the SwAddinAttribute on the class. The remaining members walk the
' open documents, and CreateCube builds a sample part.
Option Strict Off
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

<SwAddinAttribute( _
Description:="SWRCopy description", _
Title:="EvmeTec", _
LoadAtStartup:=True) _
> <ComVisible(True)> _
<Guid("BB70C875-E1BF-4c97-9DA2-D6489CE2F455")> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ''' <summary>
    ''' Application object received in ConnectToSW; SwApp and the document walks below read it.
    ''' </summary>
    Private WithEvents iSwApp As SldWorks
    Private iCmdMgr As ICommandManager
    Private addinID As Integer
    Private openDocs As Hashtable
    Private SwEventPtr As SldWorks

    Public ReadOnly Property SwApp() As SldWorks
        Get
            SwApp = iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As ICommandManager
        Get
            CmdMgr = iCmdMgr
        End Get
    End Property

#Region " SolidWorks Registration "
    ''' <summary>
    ''' Runs during COM registration: writes the machine-wide add-in key with default value 0,
    ''' description and title, then the per-user startup key holding LoadAtStartup as a DWord.
    ''' </summary>
    <ComRegisterFunctionAttribute()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim asmAttrs As System.Attribute()
        Dim SWattr As SwAddinAttribute = Nothing
        Dim keyCurU As Microsoft.Win32.RegistryKey
        Dim keyUser As Microsoft.Win32.RegistryKey
        Dim keyRoot As Microsoft.Win32.RegistryKey
        Dim keyName As String

        ' Reads the SwAddinAttribute on SwAddin; only the first match is used.
        asmAttrs = System.Attribute.GetCustomAttributes(GetType(SwAddin), _
            GetType(SwAddinAttribute))

        If (asmAttrs.Length > 0) Then
            SWattr = CType(asmAttrs(0), SwAddinAttribute)
        End If

        keyRoot = Microsoft.Win32.Registry.LocalMachine
        keyUser = Microsoft.Win32.Registry.CurrentUser
        keyName = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString + "}"

        keyCurU = keyRoot.CreateSubKey(keyName)
        keyCurU.SetValue(Nothing, 0)
        keyCurU.SetValue("Description", SWattr.Description)
        keyCurU.SetValue("Title", SWattr.Title)
        keyCurU.Close()

        keyName = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString + "}"
        keyCurU = keyUser.CreateSubKey(keyName)
        keyCurU.SetValue(Nothing, SWattr.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        keyCurU.Close()
    End Sub

    ''' <summary>
    ''' Removes both keys written by RegisterFunction, using the same GUID-based names.
    ''' </summary>
    <ComUnregisterFunctionAttribute()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim keyHE As Microsoft.Win32.RegistryKey
        Dim keyCurU As Microsoft.Win32.RegistryKey
        Dim keyName As String

        keyHE = Microsoft.Win32.Registry.LocalMachine
        keyCurU = Microsoft.Win32.Registry.CurrentUser

        keyName = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        keyHE.DeleteSubKey(keyName)

        keyName = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        keyCurU.DeleteSubKey(keyName)
    End Sub

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        ' Both fields hold the same application object, so MRCopy.swApplication matches this
        ' session.
        iSwApp = CType(ThisSW, SldWorks)
        MRCopy.swApplication = CType(ThisSW, SldWorks)
        addinID = Cookie

        ' Registers this object for callbacks, so the menu item added below can call a method on
        ' it by name.
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        'バージョンチェック
        Dim SwVerCheck As String = iSwApp.RevisionNumber()
        ' Takes the leading two characters of the revision string, e.g. "31.2.0" gives 31; a
        ' non-numeric start gives 0 from Val, which falls outside the accepted range.
        Dim SwNum As Double = Val(Microsoft.VisualBasic.Left(SwVerCheck, 2))
        Dim LocalNet As DateTime
        LocalNet = "2010/03/01"
        If SwNum < 30 Or SwNum > 32 Then
            Dim regkl As Microsoft.Win32.RegistryKey
            ' An existing key means a rejection message was shown before; its value "99" holds
            ' when.
            regkl = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)
            If Not regkl Is Nothing Then
                Dim chokut As String
                ' If value "99" is absent, the current time is the default, so the span below is
                ' about 0 and the message still appears.
                chokut = regkl.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                LocalNet = chokut

                Dim spn1 As System.TimeSpan
                spn1 = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - LocalNet
                ' Trace: stored 10:00:00, now 10:00:05 gives 5 seconds, inside 0.5 to 30, so
                ' loading stops silently; a repeat within the same second, or after more than 30
                ' seconds, shows the message again.
                If spn1.TotalSeconds >= 0.5 And spn1.TotalSeconds <= 30 Then
                    regkl.Close()
                    ConnectToSW = False
                    Exit Function
                End If
            End If
            Dim msgtext As String = ""
            msgtext = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            ' Only this revision gets its own message text; all others share the generic one.
            If SwNum = 33 Then
                msgtext = msgtext & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                msgtext = msgtext & "未対応バージョンのため、組込を中止します。"
            End If

            MsgBox(msgtext, vbExclamation, "ＣＡＤ便利ツール")
            If Not regkl Is Nothing Then
                ' Records when the message was shown so a reconnect within 30 seconds skips it;
                ' the key is created if missing.
                regkl.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkl.Close()
            Else
                Dim regcu As Microsoft.Win32.RegistryKey
                regcu = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                regcu.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regcu.Close()
            End If
            ConnectToSW = False
            Exit Function
        End If

        'ライセンスチェック
        If MTimeCheck.LicCheck(True) = False Then
            ConnectToSW = False
            Exit Function
        End If
        ' The callback string names the PririmexRcopy handler called on the object given to
        ' SetAddinCallbackInfo; the menu text must match the RemoveMenu call.
        iSwApp.AddMenuItem3(2, addinID, "流用コピー@ﾕｰﾃｨﾘﾃｨ", _
                             0, "PririmexRCopy", "", _
                             "流用コピー", "")
        ConnectToSW = True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        ' Uses the same menu string as AddMenuItem3 so the item added at connect is the one
        ' removed.
        iSwApp.RemoveMenu(2, "流用コピー@ﾕｰﾃｨﾘﾃｨ", "")

        DisconnectFromSW = True
    End Function
#End Region

#Region " SwAddin Event Handlers "
    'このモジュールのコマンドオブジェクトに応じたアプリケーション定義の共通ハンドラー
    Public Sub PririmexRcopy()
        'ライセンスチェック
        If MTimeCheck.LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        RCopy()
    End Sub
#End Region

#Region " Event Methods "

    Public Sub AttachSWEvents()

    End Sub

    ''' <summary>
    ''' Walks the open documents in order and hands each one not yet in openDocs to
    ''' AttachModelDocEventHandler.
    ''' </summary>
    Public Sub AttachEventHandlers()
        AttachSWEvents()

        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()

        While Not swModel Is Nothing
            If Not openDocs.Contains(swModel) Then
                AttachModelDocEventHandler(swModel)
            End If
            swModel = swModel.GetNext()
        End While
    End Sub

    Public Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean
    End Function

    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)
    End Sub

    Function SldWorks_ActiveDocChangeNotify() As Integer
    End Function

    ''' <summary>
    ''' Finds the loaded document by comparing each open document's title with docTitle, skipping
    ''' documents already in openDocs.
    ''' </summary>
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer
        Dim swModel As ModelDoc2
        swModel = iSwApp.GetFirstDocument()
        While Not swModel Is Nothing
            If swModel.GetTitle() = docTitle Then
                If Not openDocs.Contains(swModel) Then
                    AttachModelDocEventHandler(swModel)
                End If
            End If
            swModel = swModel.GetNext()
        End While
    End Function

    Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer
    End Function

#End Region

    Public Sub CreateCube()
        Dim swModel As ModelDoc2
        Dim defaultTemplate As String
        Dim swFeatureMgr As FeatureManager

        ' New part from the user's default part template.
        defaultTemplate = iSwApp.GetUserPreferenceStringValue _
        (swUserPreferenceStringValue_e.swDefaultTemplatePart)
        swModel = iSwApp.NewDocument(defaultTemplate, 9, 0, 0)

        swModel.InsertSketch2(True)
        ' SolidWorks API lengths are in metres, so this sketches a 0.1 m square from the origin,
        ' and the extrusion depth of 0.1 makes a 0.1 m cube.
        swModel.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)
        swFeatureMgr = swModel.FeatureManager()
        swFeatureMgr.FeatureExtrusion(True, False, False, 0, 0, 0.1, 0, False, False, False, False, 0, 0, False, False, False, False, True, False, False)

    End Sub

End Class

''' <summary>
''' Carries the title, description and startup flag that RegisterFunction copies into the registry.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Friend Class SwAddinAttribute
    Inherits System.Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub Noop()
    End Sub

End Class
