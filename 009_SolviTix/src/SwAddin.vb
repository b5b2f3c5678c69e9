' Hosts a SolidWorks add-in that checks the host's major revision and a license when SolidWorks
' connects, and only then adds an automatic-numbering menu item to part and assembly windows. COM
' registration writes the add-in and startup registry keys from the values on SwAddinAttribute,
' and unregistration deletes them. When the revision is rejected, a timestamp in the current
' user's registry limits how often the warning is shown. The menu item reaches UpdSeisakuPrtProp
' through the callback target set during connection, and that method rechecks settings and the
' license before it opens the numbering dialog.
Option Strict Off
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished


''' <summary>
''' SolidWorks Add-in for automatic numbering.
''' - Registering the Add-in with SolidWorks
''' - Setting up the Add-in to load when SolidWorks starts
''' - Adding the numbering menu item
''' </summary>
<ComVisible(True), Guid("C02B21C1-0E42-44f2-8C04-A46FAF3F75BB"), SwAddinAttribute(Description:="SWASaiban description", Title:="JalteVan", LoadAtStartup:=True)> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin


    Private WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager
    Dim addinID As Integer
    ''' <summary>
    ''' Documents that already have handlers attached; the document loops check it so a document is
    ''' not attached twice.
    ''' </summary>
    Dim openDocs As Hashtable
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

    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim addinKey As RegistryKey
        Dim attributes() As Object
        Dim hkcu As RegistryKey
        Dim hklm As RegistryKey
        Dim keyname As String
        Dim SWattr As SwAddinAttribute = Nothing

        ' The attribute is read from SwAddin itself, not from the type passed in, so the
        ' Description, Title and LoadAtStartup values always come from this class.
        attributes = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))
        If attributes.Length > 0 Then
            SWattr = CType(attributes(0), SwAddinAttribute)
        End If

        hklm = Registry.LocalMachine
        hkcu = Registry.CurrentUser

        keyname = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
        ' Machine-wide key named by the class GUID: its default value is 0, and Title and
        ' Description are what SolidWorks lists for the add-in.
        addinKey = hklm.CreateSubKey(keyname)
        addinKey.SetValue(Nothing, 0)
        addinKey.SetValue("Description", SWattr.Description)
        addinKey.SetValue("Title", SWattr.Title)
        addinKey.Close()

        keyname = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
        addinKey = hkcu.CreateSubKey(keyname)
        ' Per-user startup flag, stored as a DWORD built from the Boolean LoadAtStartup.
        addinKey.SetValue(Nothing, SWattr.LoadAtStartup, RegistryValueKind.DWord)
        addinKey.Close()
    End Sub

    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Dim hkcu As RegistryKey
        Dim hklm As RegistryKey = Registry.LocalMachine
        hkcu = Registry.CurrentUser

        Dim keyname As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
        ' DeleteSubKey without the throw flag raises an exception when the key is absent, so both
        ' keys must already exist.
        hklm.DeleteSubKey(keyname)

        keyname = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
        hkcu.DeleteSubKey(keyname)
    End Sub

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = ThisSW
        MdlCADTOOL.swApplication = ThisSW
        addinID = Cookie
        Dim lastDate As Date = CDate("2010/03/01")

        ' コールバック情報の設定
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        Dim lastStr As String
        Dim msg As String
        Dim revNo As String = iSwApp.RevisionNumber()
        ' Takes the first two characters of the revision string as the major number, for example
        ' "31.2.0" gives 31.
        Dim ver As Double = Val(Left(revNo, 2))

        ' Only major revisions 30 through 32 pass to the license check; any other value shows a
        ' warning and refuses the connection.
        If ver < 30 Or ver > 32 Then
            Dim elapsed As TimeSpan
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If regKey IsNot Nothing Then
                ' A missing value defaults to the current time, which makes the elapsed time 0 and
                ' lets the warning show.
                lastStr = CStr(regKey.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                lastDate = CDate(lastStr)
                ' Both times are formatted to whole seconds, so the elapsed time is an integer
                ' number of seconds. If the stored time was 10 seconds ago, the result is 10,
                ' which falls in the 0.5 to 30 range, and the connection is refused with no
                ' message. A result of 0 (the same second) or more than 30 shows the warning
                ' again.
                elapsed = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastDate
                If elapsed.TotalSeconds >= 0.5 And elapsed.TotalSeconds <= 30 Then
                    ConnectToSW = False
                    regKey.Close()
                    Exit Function
                End If
            End If

            msg = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            ' A major revision of 33 gets its own wording; every other rejected value gets the
            ' generic text.
            If ver = 33 Then
                msg &= "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                msg &= "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(msg, MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")

            If regKey IsNot Nothing Then
                ' Saves the time of this warning so that a reconnection within the next 30 seconds
                ' is refused silently.
                regKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regKey.Close()
            Else
                Dim newKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                newKey.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                newKey.Close()
            End If
            ConnectToSW = False
        ElseIf Not MTimeCheck.LicCheck(True) Then
            ConnectToSW = False
        Else
            ' メニュー追加
            iSwApp.AddMenuItem3(1, addinID, "自動採番@ﾕｰﾃｨﾘﾃｨ", 0, "UpdSeisakuPrtProp", "", "自動採番", "")
            iSwApp.AddMenuItem3(2, addinID, "自動採番@ﾕｰﾃｨﾘﾃｨ", 0, "UpdSeisakuPrtProp", "", "自動採番", "")
            ConnectToSW = True
        End If
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        ' メニュー削除
        iSwApp.RemoveMenu(2, "自動採番@ﾕｰﾃｨﾘﾃｨ", "")
        ' Removes the items in reverse order, using the same document types and menu text that
        ' ConnectToSW added them with.
        iSwApp.RemoveMenu(1, "自動採番@ﾕｰﾃｨﾘﾃｨ", "")
        DisconnectFromSW = True
    End Function

    Public Sub UpdSeisakuPrtProp()
        ' The form is created before the checks, so every path disposes it: the early exit at the
        ' reference-part check, and the end of the method for all other cases.
        Dim frm As New frmSaiban
        ' Returns -1 when server information cannot be read and -2 when the settings file is
        ' missing; any other value lets the license check run.
        Dim ret As Short = MdlCommon.cFncIniCheck()

        If ret = -1 Then
            MsgBox("サーバー情報が読み込めませんでした。", MsgBoxStyle.OkOnly)
        ElseIf ret = -2 Then
            MsgBox("指定された環境ファイルが見つかりませんでした。", MsgBoxStyle.OkOnly)
        ElseIf Not MTimeCheck.LicCheck(False) Then
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
        Else
            ' Stores the major revision as a plain number string, for example "31".
            MdlCommon.g_SwVer = CStr(CShort(Left(MdlCADTOOL.swApplication.RevisionNumber(), 2)))
            If CInt(MdlCommon.g_SwVer) >= 22 Then
                Dim swModel As ModelDoc2 = Nothing
                swModel = MdlCADTOOL.swApplication.ActiveDoc
                ' Blocks numbering only when the active document is a part that fncIsReferenceAtt
                ' flags; assemblies go straight to the dialog.
                If swModel.GetType() = swDocumentTypes_e.swDocPART AndAlso MdlCADTOOL.fncIsReferenceAtt(swModel) Then
                    swModel = Nothing
                    MsgBox("参照部品のため、自動採番は実行できません。", MsgBoxStyle.Critical, "自動採番")
                    frm.Dispose()
                    Exit Sub
                End If
                swModel = Nothing
            End If
            frm.ShowDialog()
        End If
        frm.Dispose()
    End Sub

    Public Sub AttachEventHandlers()
        AttachSWEvents()

        Dim modDoc As ModelDoc2
        ' Walks the open documents through GetFirstDocument and GetNext, attaching handlers only
        ' to documents not yet in openDocs.
        modDoc = iSwApp.GetFirstDocument()
        While modDoc IsNot Nothing
            If Not openDocs.Contains(modDoc) Then
                AttachModelDocEventHandler(modDoc)
            End If
            modDoc = modDoc.GetNext()
        End While
    End Sub

    Public Sub AttachSWEvents()
    End Sub

    ' ドキュメントへの連結イベントハンドラ
    Public Function AttachModelDocEventHandler(ByVal modDoc As ModelDoc2) As Boolean
    End Function

    ' ドキュメント スコープのイベント ハンドラをデタッチする
    Public Sub DetachModelEventHandler(ByVal modDoc As ModelDoc2)
    End Sub

    Public Function SldWorks_ActiveDocChangeNotify() As Integer
    End Function

    Public Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer
        Dim modDoc As ModelDoc2
        modDoc = iSwApp.GetFirstDocument()
        While modDoc IsNot Nothing
            ' Matches the loaded document by title, because the notification supplies only the
            ' title and path, not the document object.
            If modDoc.GetTitle() = docTitle AndAlso Not openDocs.Contains(modDoc) Then
                AttachModelDocEventHandler(modDoc)
            End If
            modDoc = modDoc.GetNext()
        End While
    End Function

    Public Function swPartDoc_ActiveConfigChangePostNotify() As Integer
    End Function

    Public Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer
    End Function

    Public Function SldWorks_ActiveModelDocChangeNotify() As Integer
    End Function

    Public Sub CreateCube()
        Dim swFeatureMgr As FeatureManager
        Dim part As ModelDoc2
        Dim template As String

        ' テンプレート パートを取得
        template = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)

        ' パート作成
        part = iSwApp.NewDocument(template, swDwgPaperSizes_e.swDwgPaperA2size, 0.0, 0.0)

        ' スケッチ挿入
        part.InsertSketch2(True)

        ' 矩形を正面にスケッチする
        part.SketchRectangle(0.0, 0.0, 0.0, 0.1, 0.1, 0.1, False)

        ' 1 辺の長さ 10 センチ立方体の押し出し加工を行う
        swFeatureMgr = part.FeatureManager
        ' A blind extrusion to a depth of 0.1 m turns the square into a 10 cm cube.
        swFeatureMgr.FeatureExtrusion(True, False, False, 0, 0, 0.1, 0.0, _
                False, False, False, False, 0.0, 0.0, False, False, False, False, True, _
                False, False)

    End Sub
End Class

''' <summary>
''' Carries the values that RegisterFunction writes to the registry; if a field is left unset, it
''' registers as an empty string or as False.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Friend Class SwAddinAttribute
    Inherits Attribute
    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Reserved()
    End Sub
End Class
