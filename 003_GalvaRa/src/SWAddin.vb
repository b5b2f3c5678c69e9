' Registers a SolidWorks add-in with COM and the registry, and when connecting refuses to load
' unless the host revision falls in an accepted range and a license check passes. Once loaded it
' adds one menu item whose callback, ConfigResol, checks that the active document is saved, checks
' the license again and opens a modal form. Every later call uses the SldWorks reference and
' add-in cookie captured in ConnectToSW, and the menu text must match between adding and removing.
' The document enumeration helpers walk the open documents and consult a shared Hashtable of
' documents already tracked.
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.swconst

' ======================================================
'Reference：
'SolidWorks 2010 Tutorial
'VB.net 10
' ======================================================
'アドインの情報
<Guid("15415345-628B-4eee-A83F-D8B8882A004F"), ComVisible(True)> _
<SwAddinAttribute(Description:="SWConfigB description", Title:="GalvaRa", LoadAtStartup:=True)> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ''' <summary>
    ''' Held WithEvents so application event handlers can bind to it; it is set in ConnectToSW and
    ''' used by every other member.
    ''' </summary>
    Private WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager
    Dim addinID As Integer
    ''' <summary>
    ''' Keyed by ModelDoc2; a document found here is skipped by both enumeration loops, so handlers
    ''' are not attached twice.
    ''' </summary>
    Dim openDocs As Hashtable
    'Public namespace variable to store a reference to the swApplication

    ' Public Property to expose the CommandManager
    Public ReadOnly Property CmdMgr As ICommandManager
        Get
            Return iCmdMgr
        End Get
    End Property

    Public ReadOnly Property SwApp As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

#Region "アドイン登録 COMClass Register/Unregister"

    ''' <summary>
    ''' Called during COM registration with the add-in type. It writes the add-in entry under the
    ''' machine hive, copying Description and Title from the SwAddinAttribute on SwAddin, and a
    ''' startup entry under the user hive whose DWord comes from LoadAtStartup.
    ''' </summary>
    <ComRegisterFunction()> Public Shared Sub RegisterFunction(ByVal t As Type)

        Dim attributes() As Object
        Dim addinAttribute As SwAddinAttribute = Nothing
        attributes = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        If attributes.Length > 0 Then addinAttribute = attributes(0)
        ' サブキー：追加したアドインを登録できるようにする
        Dim Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim KeyHKCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Dim SubKey As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString + "}"
        Dim rk As Microsoft.Win32.RegistryKey = Key.CreateSubKey(SubKey)
        rk.SetValue(Nothing, 0)
        rk.SetValue("Description", addinAttribute.Description)
        rk.SetValue("Title", addinAttribute.Title)
        rk.Close()

        ' サブキー：起動時にアドインが呼ばれるようにする
        SubKey = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString + "}"
        rk = KeyHKCU.CreateSubKey(SubKey)
        rk.SetValue(Nothing, addinAttribute.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        rk.Close()

    End Sub

    ''' <summary>
    ''' Removes both keys written by RegisterFunction, using the same GUID-based paths. DeleteSubKey
    ''' raises an exception when a key is absent, so the machine key must exist before the user key
    ''' can be reached.
    ''' </summary>
    <ComUnregisterFunction()> Public Shared Sub UnregisterFunction(ByVal t As Type)

        ' サブキー：追加したアドインの登録を解除する
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim keyHKCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Dim subKey As String = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString + "}"
        key.DeleteSubKey(subKey)
        subKey = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString + "}"
        keyHKCU.DeleteSubKey(subKey)

    End Sub

#End Region

    ''' <summary>
    ''' Every exit with False leaves no menu added, and returning True tells SolidWorks that the
    ''' add-in loaded.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.ISwAddin.ConnectToSW
        Dim swver As Double
        Dim verstr As String

        iSwApp = CType(ThisSW, SldWorks)
        ' Also hands the application object to SW_Connection, so code outside this class can reach
        ' it.
        SW_Connection.swApplication = ThisSW
        addinID = Cookie

        Dim myDate As Date
        Dim myDateStr As String
        myDate = "2010/03/01"

        'Setup callbacks
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        ' The first two characters of the revision string are read as a number, and Val stops at
        ' the first non-digit. For example, a revision beginning "31." gives 31 and is accepted,
        ' while 29 or 33 is rejected.
        verstr = iSwApp.RevisionNumber()
        swver = Val(Left(verstr, 2))

        If swver < 30 Or swver > 32 Then
            Dim TpDate As Date
            Dim TmpRKey As Microsoft.Win32.RegistryKey
            Dim diff_time As TimeSpan

            ' A timestamp stored as value "99" under this user key throttles the warning. If it
            ' was written between 0.5 and 30 seconds ago, loading is refused without a message: a
            ' retry 10 seconds after a refusal fails silently, while one after 45 seconds shows
            ' the message again.
            TmpRKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)
            If TmpRKey IsNot Nothing Then
                ' A missing value defaults to the current time, which gives a difference near
                ' zero, below 0.5 seconds, so the message is shown.
                myDateStr = CType(TmpRKey.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")), String)
                TpDate = CType(myDateStr, Date)

                diff_time = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - TpDate
                If diff_time.TotalSeconds >= 0.5 And diff_time.TotalSeconds <= 30 Then
                    TmpRKey.Close()
                    ConnectToSW = False
                    Exit Function
                End If
            End If
            Dim strMSG As String
            strMSG = "現在、使用中のツールはSolidWorks2024対応版です。" + vbCr + vbCr
            ' A parsed value of 33 gets its own wording, and every other rejected value gets the
            ' generic text.
            If (swver = 33) Then
                strMSG = strMSG + "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                strMSG = strMSG + "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(strMSG, MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            ' Records when this warning was shown, creating the key if needed, so a retry within
            ' 30 seconds stays silent.
            If TmpRKey IsNot Nothing Then
                TmpRKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                TmpRKey.Close()
            Else
                Dim MyRgKey As Microsoft.Win32.RegistryKey
                MyRgKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                MyRgKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                MyRgKey.Close()
            End If
            ConnectToSW = False
            Exit Function
        End If
        Dim TmpMode As Boolean
        ' Reached only for accepted revisions.
        TmpMode = MTimeCheck.LicCheck(True)
        If TmpMode = False Then
            ConnectToSW = False
            Exit Function
        End If

        ' Registers ConfigResol by name as the callback, resolved on the object passed to
        ' SetAddinCallbackInfo. The method name and this menu text must stay in step with
        ' DisconnectFromSW.
        iSwApp.AddMenuItem3(1, addinID, "コンフィギュレーション分解@ﾕｰﾃｨﾘﾃｨ", 0, "ConfigResol", "", "コンフィギュレーション分解", "")
        ConnectToSW = True

    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.ISwAddin.DisconnectFromSW
        ' Removes the menu using the same text passed to AddMenuItem3.
        iSwApp.RemoveMenu(1, "コンフィギュレーション分解@ﾕｰﾃｨﾘﾃｨ", "")
        DisconnectFromSW = True
    End Function



    ''' <summary>
    ''' An unsaved document has an empty path and is rejected before the license is checked again,
    ''' this time with False. Only then is the form shown, and it blocks until it closes.
    ''' </summary>
    Sub ConfigResol()


        If iSwApp.ActiveDoc.GetPathName = "" Then
            MsgBox("ファイルを保存してから実行してください", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim TmpMode As Boolean
        TmpMode = MTimeCheck.LicCheck(False)
        If TmpMode = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        frmMainC.DefInstance.ShowDialog()

    End Sub

    Private Sub EnableModelDocEvents()

    End Sub

    Private Sub EnableModelViewEvents()

    End Sub


    Private Function swModelView2_RepaintPostNotify() As Integer

    End Function

    ''' <summary>
    ''' Follows the document chain from GetFirstDocument through GetNext until Nothing, attaching
    ''' handlers to each document not yet in openDocs.
    ''' </summary>
    Public Sub AttachEventHandlers()

        AttachSWEvents()


        Dim modDoc As ModelDoc2
        modDoc = iSwApp.GetFirstDocument()
        While Not modDoc Is Nothing
            If openDocs.Contains(modDoc) = False Then
                AttachModelDocEventHandler(modDoc)
            End If

            modDoc = modDoc.GetNext()
        End While
    End Sub

    Public Sub AttachSWEvents()

    End Sub

    Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean

    End Function

    Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)

    End Sub

    Function SldWorks_ActiveDocChangeNotify() As Integer


    End Function

    ''' <summary>
    ''' Uses the same walk as AttachEventHandlers, limited to documents whose title equals the
    ''' loaded one; every open document sharing that exact title is handled.
    ''' </summary>
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer
        Dim modDoc As ModelDoc2
        modDoc = iSwApp.GetFirstDocument()
        While Not modDoc Is Nothing
            If modDoc.GetTitle = docTitle Then
                If openDocs.Contains(modDoc) = False Then
                    AttachModelDocEventHandler(modDoc)
                End If
            End If

            modDoc = modDoc.GetNext()
        End While
    End Function

    Function swPartDoc_ActiveConfigChangePostNotify() As Integer

    End Function

    Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer

    End Function

    Function SldWorks_ActiveModelDocChangeNotify() As Integer

    End Function

    ''' <summary>
    ''' Builds a part from the user's default part template. The rectangle has corners at the origin
    ''' and at 0.1 in each coordinate, a square of side 0.1; since the API works in metres,
    ''' extruding it by 0.1 gives a 100 mm cube.
    ''' </summary>
    Sub CreateCube()
        Dim boolstatus As Boolean
        Dim longstatus As Integer
        Dim longwarnings As Integer

        Dim strTpl As String = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        Dim Part As ModelDoc2 = _
        iSwApp.NewDocument(strTpl, swDwgPaperSizes_e.swDwgPaperA2size, _
        0.0, 0.0)

        boolstatus = Part.InsertSketch2(True)
        ' Create the center rectangle
        boolstatus = Part.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        Dim swFeatMgr As FeatureManager = Part.FeatureManager

        Dim swFeature As Feature
        ' The 0.1 is the blind depth for the first end condition, and the second depth of 0.0
        ' applies to the other direction.
        swFeature = swFeatMgr.FeatureExtrusion(True, _
        False, False, _
        swEndConditions_e.swEndCondBlind, _
        swEndConditions_e.swEndCondBlind, _
        0.1, 0.0, False, False, _
        False, False, 0.0, _
        0.0, False, _
        False, False, False, True, False, False)

    End Sub

End Class

#Region "アドインの情報"

''' <summary>
''' Carries the registration data that RegisterFunction reads from SwAddin by reflection; any field
''' the attribute usage leaves unset keeps these defaults.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Class SwAddinAttribute
    Inherits Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Reserved()
    End Sub

End Class
#End Region
