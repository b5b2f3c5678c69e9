' Registers the class as a SolidWorks add-in and serves its one menu command. RegisterFunction and
' UnregisterFunction write and remove the registry keys SolidWorks reads to list and start
' add-ins. ConnectToSW stores the application object in this class and in GetIniInfo. It then
' checks the revision number and refuses to load outside an accepted range, or when the license
' check fails. On success it adds two menu items whose callback is PririmexRP, named by string.
' PririmexRP checks the license again, prepares GetIniInfo.Frm_Main and shows it modally, so
' ConnectToSW must have succeeded before the command can run.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Reflection

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Imports Microsoft.Win32
Imports System.Management

<Guid("3C5DCA6D-4116-47e4-B4ED-539DB9A140D2"),
 ComVisible(True),
 SwAddinAttribute(
    Description:="SWRP description",
    Title:="VeldeTra",
    LoadAtStartup:=True
    )>
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ''' <summary>
    ''' Assigned in ConnectToSW; every instance method here dereferences it, so none of them can run
    ''' before a connection.
    ''' </summary>
    Private WithEvents iSwApp As SldWorks
    Private iCmdMgr As ICommandManager
    Private addinID As Integer
    ''' <summary>
    ''' Consulted by the document walks below so that a document already in it is not attached a
    ''' second time.
    ''' </summary>
    Private openDocs As Hashtable
    Private SwEventPtr As SldWorks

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

#Region "SolidWorks Registration"
    ''' <summary>
    ''' Runs at COM registration. It reads this class's SwAddinAttribute and writes a machine-wide
    ''' Addins key, holding default value 0, Description and Title. It also writes a per-user
    ''' AddInsStartup key holding the LoadAtStartup flag. Both keys are named by the type's GUID in
    ''' braces, so they must match what UnregisterFunction deletes.
    ''' </summary>
    <ComRegisterFunction()>
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim attributes As Object() = Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))

        Dim addinAttribute As SwAddinAttribute = Nothing
        If attributes.Length > 0 Then
            addinAttribute = DirectCast(attributes(0), SwAddinAttribute)
        End If
        Dim hklm As RegistryKey = Registry.LocalMachine
        Dim hkcu As RegistryKey = Registry.CurrentUser
        Dim keyname = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        Dim addinkey = hklm.CreateSubKey(keyname)
        addinkey.SetValue(Nothing, 0)
        addinkey.SetValue("Description", addinAttribute.Description)
        addinkey.SetValue("Title", addinAttribute.Title)
        addinkey.Close()
        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        addinkey = hkcu.CreateSubKey(keyname)
        addinkey.SetValue(Nothing, addinAttribute.LoadAtStartup, RegistryValueKind.DWord)
        addinkey.Close()
    End Sub

    ''' <summary>
    ''' Deletes the same two keys built from the GUID; DeleteSubKey throws if either key is already
    ''' gone.
    ''' </summary>
    <ComUnregisterFunction()>
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim hklm As RegistryKey = Registry.LocalMachine
        Dim hkcu As RegistryKey = Registry.CurrentUser

        Dim keyname = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        hklm.DeleteSubKey(keyname)
        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        hkcu.DeleteSubKey(keyname)
    End Sub

#End Region

#Region "SolidWorks Add-in Callbacks"

    ''' <summary>
    ''' Returning False tells SolidWorks not to load the add-in; Cookie becomes addinID, which the
    ''' menu calls below need.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = CType(ThisSW, SldWorks)
        GetIniInfo.swApplication = CType(ThisSW, SldWorks)

        addinID = Cookie

        Dim UndoDate As Date

        UndoDate = CDate("2010/03/01")

        ' This registers this object for callbacks. Menu items name their handler by string, so
        ' PririmexRP must stay a public method of this class.
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)


        'ＳWバージョンの確認
        Dim RevNum As String
        Dim SW_ver As Double
        RevNum = iSwApp.RevisionNumber()
        ' Only the first two characters count, so a revision string of "31.2.0" gives 31.
        SW_ver = Val(Left(RevNum, 2))

        GetIniInfo.g_SwVer = SW_ver
        ' Major revisions 30 to 32 inclusive go on to the license check; anything else refuses to
        ' load.
        If SW_ver < 30 Or SW_ver > 32 Then
            Dim myKey As RegistryKey
            Dim MyDate As String
            Dim sRet As String
            Dim tsp As System.TimeSpan
            myKey = Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)
            If myKey IsNot Nothing Then
                ' Value "99" holds the time of the last refusal message; if it is missing, the
                ' default is the current time.
                MyDate = CStr(myKey.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                UndoDate = CDate(MyDate)
                ' Both times are formatted to whole seconds, so the gap is whole seconds and a
                ' default of now gives 0.
                tsp = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - UndoDate
                ' A refusal within the last 0.5 to 30 seconds fails quietly: stored 10:00:00 and
                ' now 10:00:12 gives 12, so no message. A gap of 0 still shows it.
                If tsp.TotalSeconds >= 0.5 And tsp.TotalSeconds <= 30 Then
                    myKey.Close()
                    Return False 'イベントからの時間30秒の時スキップする
                End If
            End If
            sRet = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            ' Revision 33 gets its own wording; every other out-of-range value gets the generic
            ' text.
            If SW_ver = 33 Then
                sRet = sRet & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                sRet = sRet & "未対応バージョンのため、組込を中止します。"
            End If


            MsgBox(sRet, vbExclamation, "ＣＡＤ便利ツール")
            ' Stores the current time, creating the key if needed, so another connect within 30
            ' seconds skips the message.
            If myKey IsNot Nothing Then
                myKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                myKey.Close()
            Else
                Dim rsKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                rsKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                rsKey.Close()
            End If
            Return False
        Else
            ' Even a supported revision loads only if the license check passes.
            If MTimeCheck.LicCheck(True) = False Then
                Return False
            End If
        End If

        ' The text after "@" names the parent menu. The item is added for drawings and for the
        ' no-document state (type 0), and both call PririmexRP.
        iSwApp.AddMenuItem3(CInt(swDocumentTypes_e.swDocDRAWING), addinID, "連続印刷@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexRP", "", "連続印刷", "")
        iSwApp.AddMenuItem3(0, addinID, "連続印刷@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexRP", "", "連続印刷", "")

        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        ' Removes the two items added in ConnectToSW; swDocNONE is the type 0 used there.
        iSwApp.RemoveMenu(CInt(swDocumentTypes_e.swDocDRAWING), "連続印刷@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(CInt(swDocumentTypes_e.swDocNONE), "連続印刷@ﾕｰﾃｨﾘﾃｨ", "")

        DisconnectFromSW = True
    End Function

    'オリジナルで追加のサブルーチン・ファンクション

    Public Sub PririmexRP()

        ' The license is checked on every run of the command, not only at load.
        If MTimeCheck.LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If

        GetIniInfo.g_LoadSW1 = False
        ' A stored size is applied only when both dimensions are positive; otherwise the form
        ' keeps its current size.
        If GetIniInfo.g_Height > 0 And GetIniInfo.g_Width > 0 Then
        GetIniInfo.Frm_Main.Height = GetIniInfo.g_Height
        GetIniInfo.Frm_Main.Width = GetIniInfo.g_Width
        End If

        ' Clearing items and turning off sorting makes each run start with an empty, unsorted
        ' list.
        GetIniInfo.Frm_Main.ListView1.Items.Clear()
        GetIniInfo.Frm_Main.ListView1.Sorting = System.Windows.Forms.SortOrder.None

        ' Blocks SolidWorks until the form closes.
        GetIniInfo.Frm_Main.ShowDialog()

    End Sub

    Public Sub AttachEventHandlers()
        AttachSWEvents()

        ' listen for open part/drawing/assembly events
        Dim modDoc = CType(iSwApp.GetFirstDocument(), ModelDoc2)
        ' Walks the application's document chain from GetFirstDocument through GetNext until it
        ' returns Nothing.
        While Not modDoc Is Nothing
            If Not openDocs.Contains(modDoc) Then
                AttachModelDocEventHandler(modDoc)
            End If

            modDoc = CType(modDoc.GetNext(), ModelDoc2)
        End While

    End Sub

    Public Sub AttachSWEvents()

    End Sub

    Public Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean

    End Function

    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub

    Function SldWorks_ActiveDocChangeNotify() As Integer

    End Function

    ''' <summary>
    ''' Attaches only documents whose title equals the loaded one; it returns 0 because no value is
    ''' assigned.
    ''' </summary>
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer

        ' listen for loaded part/drawing/assembly events
        Dim modDoc = CType(iSwApp.GetFirstDocument(), ModelDoc2)
        While Not modDoc Is Nothing
            If modDoc.GetTitle() = docTitle Then
                If Not openDocs.Contains(modDoc) Then
                    AttachModelDocEventHandler(modDoc)
                End If
            End If

            modDoc = CType(modDoc.GetNext(), ModelDoc2)
        End While
    End Function

    Function SldWorks_FileNewNotify2(ByVal newDoc As Object,
         ByVal doctype As Integer, ByVal templateName As String) As Integer

    End Function

    Sub CreateCube()

        Dim defaultTemplate As String
        defaultTemplate = iSwApp.GetUserPreferenceStringValue(
            CInt(swUserPreferenceStringValue_e.swDefaultTemplatePart))
        Dim modDoc = CType(iSwApp.NewDocument(defaultTemplate,
                                              CInt(swDwgPaperSizes_e.swDwgPaperA2size), 0, 0), ModelDoc2)
        ' Part API lengths are in metres: the rectangle runs from the origin to 0.1, and the blind
        ' extrusion is 0.1 deep.
        modDoc.InsertSketch2(True)
        modDoc.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        Dim swFeatMgr As FeatureManager = modDoc.FeatureManager
        swFeatMgr.FeatureExtrusion(True, False, False,
                                   CInt(swEndConditions_e.swEndCondBlind), 0, 0.1,
                                   0, False, False, False, False, 0,
                                   0, False, False, False, False, True,
                                   False, False)

    End Sub

#End Region

End Class

#Region "SolidWorks Add-in Attribute"

''' <summary>
''' Read by RegisterFunction; a field left out of the class's attribute keeps its default of empty
''' text or False.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Friend Class SwAddinAttribute
    Inherits Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False
End Class

#End Region
