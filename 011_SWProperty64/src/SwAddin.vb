' Connects the tool to SolidWorks as a COM add-in. Registration writes the add-in key and the
' startup key. ConnectToSW accepts only SolidWorks major revisions 30 to 32, and only after a
' passing boot-time LicCheck, before it adds the property editing menu item for parts and
' assemblies. Choosing that item calls fncCsvOUT by name. fncCsvOUT repeats the license check,
' builds a "???"-separated command from the active file through fncGetActive, loads dialog
' settings from EvteVel.ini and hands control to Main_Renamed.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

#Region "Addin description attributes"
''' <summary>
''' Carries the description, title and startup flag that RegisterFunction copies into the registry.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Class SwAddinAttribute
    Inherits System.Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Init()

    End Sub
End Class
#End Region
''' <summary>
''' The class GUID names both registry keys written at registration, so changing it makes
''' registration write different keys.
''' </summary>
<Guid("D7940EA1-FD23-486a-B006-EAF2327EEE60"), ComVisible(True)> _
<SwAddinAttribute(Description:="SW_Property description", Title:="EvteVel", LoadAtStartup:=True)> _
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin ' Hook up events for this Interface
#Region "Local variables"
    Private WithEvents iSwApp As SldWorks
    Private iCmdMgr As ICommandManager
    Private addinID As Integer
    Private openDocs As Hashtable
    Private SwEventPtr As SldWorks
#End Region

#Region "Properties"
    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return Me.iSwApp
        End Get
    End Property

    Public ReadOnly Property CmdMgr() As ICommandManager
        Get
            Return Me.iCmdMgr
        End Get
    End Property
#End Region

#Region "SolidWorks Registration"
    ''' <summary>
    ''' Runs during COM registration. Writes the HKLM Addins key for this GUID with default value 0
    ''' plus Description and Title, and the HKCU AddInsStartup key with LoadAtStartup as a DWORD
    ''' default value. SWattr is read unconditionally, so the attribute must be present.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim rk As RegistryKey
        Dim attributes() As Object = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        Dim SWattr As SwAddinAttribute = Nothing

        If attributes.Length > 0 Then
            SWattr = CType(attributes(0), SwAddinAttribute)
        End If

        '' Set the Local Machine registry 
        Dim localMachine As RegistryKey = Registry.LocalMachine
        Dim currentUser As RegistryKey = Registry.CurrentUser

        Dim key As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"

        rk = localMachine.CreateSubKey(key)
        rk.SetValue(Nothing, 0)
        rk.SetValue("Description", SWattr.Description)
        rk.SetValue("Title", SWattr.Title)
        rk.Close()

        '' Set the User's registry 
        key = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        rk = currentUser.CreateSubKey(key)
        rk.SetValue(Nothing, SWattr.LoadAtStartup, RegistryValueKind.DWord)
        rk.Close()

    End Sub

    ''' <summary>
    ''' Deletes the same two keys; DeleteSubKey raises an exception if a key does not exist.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim localMachine As RegistryKey = Registry.LocalMachine
        Dim currentUser As RegistryKey = Registry.CurrentUser

        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        localMachine.DeleteSubKey(keyname)

        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        currentUser.DeleteSubKey(keyname)
    End Sub
#End Region

#Region "SolidWorks Addin Callbacks"

    Private WithEvents swSession As SldWorks
    Private WithEvents iSldWorks As SldWorks
    Private iCookie As Integer

    Public strMName As String

    ''' <summary>
    ''' Returning False keeps the add-in from loading; that happens for unsupported versions and for
    ''' failed boot-time license checks. Otherwise the method registers for callbacks and adds the
    ''' menu items.
    ''' </summary>
    Function SwAddin_ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        Dim dteConnectTime As Date = "2010/03/01"

        iSldWorks = CType(ThisSW, SldWorks)
        swApplication = CType(ThisSW, SolidWorks.Interop.sldworks.SldWorks)
        iCookie = Cookie
        ' Registers this object with the cookie so that menu callback names such as "fncCsvOUT"
        ' resolve to its public methods.
        iSldWorks.SetAddinCallbackInfo(0, Me, iCookie)
        'アドインセットアドインセットアドインのセットAdd
        Dim strRevisionNumber As String = iSldWorks.RevisionNumber
        ' Val reads the leading major revision: "31.1.0" gives 31, which is accepted; "33.0.0"
        ' gives 33, which is rejected with the message naming that version.
        Dim strVersionNumber As Double = Val(Left(strRevisionNumber, 2))

        If strVersionNumber < 30 Or strVersionNumber > 32 Then
            Dim strConnectTime, strInformation As String
            '承認時間が前回終了時と今回終了時が30秒以内なら承認画面は表示しない
            Dim regkey5 As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If regkey5 IsNot Nothing Then
                strConnectTime = CStr(regkey5.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                dteConnectTime = CDate(strConnectTime)
                Dim timLastConnect As TimeSpan
                timLastConnect = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dteConnectTime
                If timLastConnect.TotalSeconds >= 0.5 And timLastConnect.TotalSeconds <= 30 Then
                    SwAddin_ConnectToSW = False
                    regkey5.Close()
                    Exit Function
                End If

            End If
            strInformation = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            If strVersionNumber = 33 Then
                strInformation = strInformation & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                strInformation = strInformation & "未対応バージョンのため、組込を中止します。"
            End If

            MsgBox(strInformation, MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            '終了時間を記録する
            If regkey5 IsNot Nothing Then
                ' Writing the time here arms the silent path above for the next 30 seconds; the
                ' key is created when it is absent.
                regkey5.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkey5.Close()
            Else
                Dim regkey2 As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                regkey2.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkey2.Close()
            End If
            SwAddin_ConnectToSW = False
        ElseIf MTimeCheck.LicCheck(True) = False Then
            SwAddin_ConnectToSW = False
        Else
            ' Callbacks are resolved by name, so "fncCsvOUT" must match the method below. The item
            ' is added for document types 2 and 1 (assembly and part), and DisconnectFromSW
            ' removes the same pair.
            iSldWorks.AddMenuItem3(2, iCookie, "プロパティ編集@ﾕｰﾃｨﾘﾃｨ", 0, _
             "fncCsvOUT", "", "プロパティ編集", "")

            iSldWorks.AddMenuItem3(1, iCookie, "プロパティ編集@ﾕｰﾃｨﾘﾃｨ", 0, _
                "fncCsvOUT", "", "プロパティ編集", "")
            SwAddin_ConnectToSW = True
        End If
    End Function

    ''' <summary>
    ''' Returns "filename???command???configuration" for Main_Renamed, or "" after a message when
    ''' there is no active document or the document was never saved. For path C:\w\part1.SLDPRT and
    ''' configuration Default the result is "part1.SLDPRT??????Default", with an empty middle field.
    ''' Also sets g_SwVer from the revision's first two characters.
    ''' </summary>
    Public Function fncGetActive() As String
        ' Error handling is off here, so any failure propagates to the caller.
        On Error GoTo 0
        Dim swActModelDoc As ModelDoc2
        Dim tmp, slashpos As Short
        Dim strCnfg, strWrk, strCmnd As String
        swActModelDoc = CType(swApplication.ActiveDoc, ModelDoc2)
        If swActModelDoc Is Nothing Then
            MsgBox("SolidWorksｵﾌﾞｼﾞｪｸﾄを取得できません", MsgBoxStyle.Critical, "プロパティ編集")
            Return ""
        End If
        '保存されていない時該当処置
        If swActModelDoc.GetPathName = "" Then
            MsgBox("ファイルを保存してから実行してください", MsgBoxStyle.Critical)
            Return ""
        End If

        '***************************************************
        strCnfg = swApplication.GetActiveConfigurationName(swActModelDoc.GetPathName)
        strWrk = swActModelDoc.GetPathName
        ' With no backslash, InStrRev gives 0 and Mid keeps the whole string.
        slashpos = InStrRev(strWrk, "\")
        strWrk = Mid(strWrk, slashpos + 1)
        '****画面上の機能は除く思想コメントアウト*******************
        '******************************************************
        strCmnd = ""
        fncGetActive = strWrk & "???" & strCmnd & "???" & strCnfg
        g_SwVer = CShort(Left(swApplication.RevisionNumber, 2))
        swActModelDoc = Nothing
    End Function

    Function SwAddin_DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW

        iSldWorks.RemoveMenu(2, "プロパティ編集@ﾕｰﾃｨﾘﾃｨ", "")
        iSldWorks.RemoveMenu(1, "プロパティ編集@ﾕｰﾃｨﾘﾃｨ", "")

    End Function
#End Region

#Region "UI Callbacks"
    Function DLLPath() As String
        DLLPath = My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' Menu callback. It passes False to LicCheck, so a recent failure does not short-circuit the
    ''' native checks.
    ''' </summary>
    Public Sub fncCsvOUT()
        On Error Resume Next

        '初期処理`Main開始***********************************************
        If MTimeCheck.LicCheck(False) Then
            g_strCmnd = fncGetActive()
            If g_strCmnd = "" Then
                Exit Sub
            End If
        Else
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If

        '初期処理`Main****************************************************

        g_strCmnd = g_strCmnd & "???" & "VP"
        ' g_strCmnd now ends in "???VP", and Main_Renamed reads "V" to choose the editing path.
        ' g_strCmndHz keeps a copy because Main_Renamed cuts g_strCmnd down while parsing it.
        g_strCmndHz = g_strCmnd

        g_INIFile = My.Application.Info.DirectoryPath & "\EvteVel.ini"

        g_Show = False
        ' Settings are read only while g_Height is still 0. "ERR" from fncSysIniRead marks a
        ' missing entry, whose default is then written back. Stored sizes are clamped to at least
        ' 600 by 400, so a DlgSizeX of 500 becomes 600.
        If g_Height = 0 Then
            g_MaxSW = fncSysIniRead("Status1", "MaxSW", g_INIFile)
            If g_MaxSW = "ERR" Then
                fncWriteValueString("Status1", "MaxSW", "0", g_INIFile)
                g_MaxSW = "0"
            End If
            Dim txtData As String
            txtData = fncSysIniRead("Status1", "DlgSizeX", g_INIFile)
            If txtData = "ERR" Then
                g_Width = 800
                fncWriteValueString("Status1", "DlgSizeX", "800", g_INIFile)
            Else
                g_Width = CInt(Val(txtData))
                If g_Width < 600 Then g_Width = 600
            End If
            txtData = fncSysIniRead("Status1", "DlgSizeY", g_INIFile)
            If txtData = "ERR" Then
                g_Height = 600
                fncWriteValueString("Status1", "DlgSizeY", "600", g_INIFile)
            Else
                g_Height = CInt(Val(txtData))
                If g_Height < 400 Then g_Height = 400
            End If
        End If
        ' A g_Load of 0 makes Main_Renamed create a fresh form and show it modally.
        g_Load = 0
        Call Main_Renamed()

    End Sub


#Region "イベントAddinのセットを無効"

    ''' <summary>
    ''' Empty, like the event handlers below, so no SolidWorks events are handled.
    ''' </summary>
    Public Sub AttachEventHandlers()

    End Sub

    Public Sub AttachSWEvents()

    End Sub

    Public Sub DetachSWEvents()

    End Sub

    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub

    Public Function SldWorks_ActiveDocChangeNotify() As Integer

    End Function

    Public Function SldWorks_DocumentLoadNotify2(ByVal docTitle As String, ByVal docPath As String) As Integer

    End Function

    Public Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer

    End Function

    Public Function SldWorks_ActiveModelDocChangeNotify() As Integer

    End Function

    ''' <summary>
    ''' Creates a part from the default template, sketches a rectangle 0.1 m on a side and extrudes
    ''' it 0.1 m.
    ''' </summary>
    Sub CreateCube()
        Dim swModel As ModelDoc2
        Dim swModel2 As ModelDoc2
        Dim Template As String

        ' Get the default template
        Template = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)

        ' Create a new part
        swModel2 = iSwApp.NewDocument(Template, swDwgPaperSizes_e.swDwgPaperA2size, 0, 0)
        swModel2.InsertSketch2(True)

        ' Draw a rectangle
        swModel2.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        Dim swFeatMgr As FeatureManager = swModel2.FeatureManager

        swFeatMgr.FeatureExtrusion(True, False, False, 0, 0, 0.1, 0.0, False, False, False, False, 0, 0, False, False, False, False, True, False, False)


    End Sub

    Public Sub ShowPMP()

    End Sub

    ''' <summary>
    ''' Returns 1 when a document is active and 0 otherwise, as an enable state.
    ''' </summary>
    Public Function PMPEnable() As Integer

        If iSwApp.ActiveDoc = Nothing Then
            PMPEnable = 0
        Else
            PMPEnable = 1
        End If
    End Function


#End Region

#End Region


End Class
