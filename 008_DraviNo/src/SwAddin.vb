' Loads into SolidWorks as a COM add-in and refuses to connect unless the host revision lies in a
' fixed range and a licence check passes. Once connected, it adds one menu item to assembly, part
' and drawing windows. The menu callback checks the licence again and runs FnameSet, which reads a
' property name and a source mode from ZFNOption.ini. FnameSet then fetches that custom property
' from the active model, or from the model behind a drawing view, and prefills a
' folder-and-file-name dialog with it. COM registration writes the keys SolidWorks reads to find
' the add-in, and the event routines walk the open documents to attach handlers.
Option Strict Off

Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
<Guid("BC8D0765-E460-45be-81CB-40DD95CE8C36"), ComVisible(True)> _
<SwAddinAttribute(Description:="SWRNSave description", Title:="DraviNo", LoadAtStartup:=True)> _
Partial Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ' Public Part ///////////////////////////////////////////////////////////////////////////
#Region "COM Registration"
    ''' <summary>
    ''' Runs when the assembly is registered for COM. It creates the machine-wide add-in key, named
    ''' by the class GUID in braces, and a per-user startup key whose DWORD value comes from the
    ''' attribute's LoadAtStartup flag.
    ''' </summary>
    <ComRegisterFunctionAttribute()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)

        Dim rk As Microsoft.Win32.RegistryKey
        Dim atr() As Object
        Dim swAtr As SwAddinAttribute = Nothing

        ' Get custom attributes for the type
        atr = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))

        ' Only the first SwAddinAttribute found is used, and the description, title and startup
        ' values written below all come from it.
        If atr.Length > 0 Then
            swAtr = CType(atr(0), SwAddinAttribute)
        End If

        Dim keyname As String
        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser

        keyname = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        rk = hklm.CreateSubKey(keyname)
        rk.SetValue(Nothing, 0)

        rk.SetValue("Description", swAtr.Description)
        rk.SetValue("Title", swAtr.Title)
        rk.Close()

        ' The startup key is written under HKCU, so the load-at-startup setting is per user while
        ' the add-in entry itself is per machine.
        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        rk = hkcu.CreateSubKey(keyname)
        rk.SetValue(Nothing, swAtr.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        rk.Close()

    End Sub

    ''' <summary>
    ''' Deletes the same two keys RegisterFunction creates, so the key names built here must stay
    ''' identical to those built there.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)

        Dim hklm As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim hkcu As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim keyname As String

        keyname = "SOFTWARE\SolidWorks\Addins\{" + t.GUID.ToString() + "}"
        hklm.DeleteSubKey(keyname)

        keyname = "Software\SolidWorks\AddInsStartup\{" + t.GUID.ToString() + "}"
        hkcu.DeleteSubKey(keyname)

    End Sub

#End Region

#Region "SolidWorks Registration"
    ''' <summary>
    ''' SolidWorks calls this with its application object and the add-in cookie. Returning False
    ''' abandons the load, which happens on a refused revision or a failed licence check, before any
    ''' menu item exists.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW

        ' Both fields hold the same application object: FnameSet works through swApplication,
        ' while the menu and event code uses iSwApp.
        iSwApp = CType(ThisSW, SldWorks)
        swApplication = CType(ThisSW, SldWorks)
        addinID = Cookie
        Dim licenseEndDate = CDate("2010/03/01")

        ' SolidWorks アドインのコールバック設定
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        ' ライセンス対応外SolidWorksは使用できない 2019/2/6
        Dim rData As String
        Dim SwRev As Double
        Dim strMsg As String

        ' Val reads the number at the start of the first two characters of the revision string.
        ' For example, "31.3.0" gives 31, which is inside the accepted 30 to 32 range, while
        ' "33.0.0" gives 33 and is refused with the version-specific message.
        rData = iSwApp.RevisionNumber()
        SwRev = Val(Left(rData, 2))

        ' For a refused revision, a per-user registry value named "99" holds the time of the last
        ' warning. A new attempt within 0.5 to 30 seconds of that time fails silently instead of
        ' warning again.
        If SwRev < 30 Or SwRev > 32 Then
            Dim FromDate As Date
            Dim TimeSpan As TimeSpan
            Dim regkey99 As Microsoft.Win32.RegistryKey
            regkey99 = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010", True)

            If Not regkey99 Is Nothing Then
                ' A missing "99" value defaults to the current time, so the difference is 0. Both
                ' times pass through the same second-resolution format; for example, stored
                ' 10:00:00 and now 10:00:12 give 12 seconds, and loading stops without a message.
                licenseEndDate = CDate(CStr(regkey99.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))))
                FromDate = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                TimeSpan = FromDate - licenseEndDate

                ' The 0.5 lower bound excludes a zero difference, so a value written in the same
                ' second still leads to the warning.
                If TimeSpan.TotalSeconds >= 0.5 And TimeSpan.TotalSeconds <= 30 Then
                    regkey99.Close()
                    Return False
                End If
            End If
            strMsg = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            If SwRev = 33 Then
                strMsg = strMsg & "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                strMsg = strMsg & "未対応バージョンのため、組込を中止します。"
            End If

            MsgBox(strMsg, vbExclamation, "ＣＡＤ便利ツール")

            ' Stores the time of this warning, creating the key when it is absent, so the next
            ' attempt can be measured against it.
            If Not regkey99 Is Nothing Then
                regkey99.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkey99.Close()
            Else
                Dim regkey98 As Microsoft.Win32.RegistryKey
                regkey98 = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TORRILIX\BTKIT0010100SWCK2010")
                regkey98.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkey98.Close()
            End If
            Return False
        End If

        ' The licence check runs only after the revision gate has passed. The menu items below
        ' name PririmexFnameSet as their callback, which SolidWorks resolves on this object
        ' through the earlier SetAddinCallbackInfo call.
        If LicCheck(True) = False Then
            Return False
        End If

        ' コマンドを追加
        'アセンブリ用
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocASSEMBLY, addinID, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexFnameSet", "", "プロパティ別名保存", "")
        '部品用
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocPART, addinID, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexFnameSet", "", "プロパティ別名保存", "")
        '図面用
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocDRAWING, addinID, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexFnameSet", "", "プロパティ別名保存", "")

        Return True

    End Function

    ''' <summary>
    ''' Removes the item from each of the three document types by the same caption string passed to
    ''' AddMenuItem3, so the caption must be changed in both places together.
    ''' </summary>
    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        'アセンブリ
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocASSEMBLY, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", "")
        '部品
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocPART, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", "")
        '図面
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocDRAWING, "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ", "")

        Return True

    End Function
#End Region

#Region "UI Methods"

    Private Sub EnableModelDocEvents()
    End Sub

    Private Sub EnableModelViewEvents()
    End Sub

#End Region

#Region "プロパティ別名保存@ﾕｰﾃｨﾘﾃｨ"

    ''' <summary>
    ''' Menu callback named in AddMenuItem3. The licence is checked again on every use, here with
    ''' False rather than the True used at connect time, and FnameSet runs only if the check passes.
    ''' </summary>
    Public Sub PririmexFnameSet()
        '-------------------------------------
        '     プロパティ別名保存
        '-------------------------------------
        If LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        FnameSet()
    End Sub

    ''' <summary>
    ''' The job behind the licence check.
    ''' </summary>
    Friend Sub FnameSet()
        ' The dialog is created up front but shown only at the very end; every early exit returns
        ' before it appears.
        Dim Frm_Folder1 As New Frm_Folder

        Dim swModel As ModelDoc2
        Dim swConfig As Configuration
        Dim SelecModel As ModelDoc2
        Dim SelecDraw As DrawingDoc
        Dim swSheet As Sheet
        Dim swView As SolidWorks.Interop.sldworks.View
        Dim Collec As Object
        Dim SumPath As String
        Dim IP As String
        Dim Fpath As String
        Dim Znum As Short
        Dim ZNAME As String
        Dim KA As String
        Dim KAUC As String
        Dim Pririmex_Result As Integer
        Dim ZokuseiKA As String
        Dim HaniFlg As Boolean
        Dim MultiRef As Object

        Dim tyoumei As String
        Dim ZokuseiMeiUC As String
        Dim TargetViewName As String
        Dim WkSslash As Integer
        '------------------------------------------------------------
        ZokuseiMeiUC = ""
        ZokuseiKA = ""
        '------------------------------------------------------------

        On Error Resume Next
        ' From here on, On Error Resume Next lets a failing statement fall through to the next
        ' one, so the checks for blank values below serve as the error handling.
        swApplication.UserControl = True

        ' With no active document there is nothing to read, so the routine ends without a message.
        swModel = CType(swApplication.ActiveDoc, ModelDoc2)
        If swModel Is Nothing Then
            Exit Sub
        End If

        '環境変数のファイルをセット
        tyoumei = My.Application.Info.DirectoryPath + "\" + "ZFNOption.ini"
        ' The ini file is looked up next to the add-in assembly, and Dir returns an empty string
        ' when the file does not exist.
        If Dir(tyoumei) = "" Then
            MsgBox("環境ファイル（ZFNOption.ini）がありません。確認してください", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            swModel = Nothing
            Exit Sub
        End If
        '環境ファイルから別名抽出対象プロパティ名を取得
        ZokuseiMeiUC = fncSysIniRead("FnameZokusei", "Zokuseimei", tyoumei)
        ZokuseiMeiUC = Trim(ZokuseiMeiUC)

        ' fncSysIniRead gives "ERR" for a missing key.
        If ZokuseiMeiUC = "" Or ZokuseiMeiUC = "ERR" Then
            MsgBox("環境ファイルのプロパティ名読込に失敗しました。ZFNOption.iniを確認してください", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            swModel = Nothing
            Exit Sub
        End If

        'コンフィギュレーション特有/ユーザー定義プロパティ
        ZokuseiKA = fncSysIniRead("FnameZokusei", "ZokuseiUC", tyoumei)
        ZokuseiKA = Trim(ZokuseiKA)

        ' ZokuseiUC selects the source. 1 prefers the file-level custom property, then the
        ' configuration-specific one; 2 is the reverse; 3 uses file-level only; 4 uses
        ' configuration-specific only. Any other value stops the routine.
        If ZokuseiKA = "1" Or ZokuseiKA = "2" Or ZokuseiKA = "3" Or ZokuseiKA = "4" Then
            Znum = CShort(Int(ZokuseiKA))
        Else
            MsgBox("環境ファイルのZokuseiUCの値が正しくありません。ZFNOption.iniを確認してください", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            swModel = Nothing
            Exit Sub
        End If

        ' Document type 3 is a drawing. For a drawing, the property is read from the model
        ' referenced by one of its views rather than from the drawing itself.
        If swModel.GetType = 3 Then
            SelecDraw = CType(swModel, DrawingDoc)
            swSheet = CType(SelecDraw.GetCurrentSheet, Sheet)
            TargetViewName = swSheet.CustomPropertyView
            Collec = swSheet.GetViews

            HaniFlg = False
            ' Looks for the view the sheet designates for custom properties by matching names; on
            ' a match, swView keeps that view.
            For Each swView In Collec

                If swView.Name = TargetViewName Then
                    HaniFlg = True
                    Exit For
                End If
            Next

            ' When no view matches, walks the view chain from GetFirstView and stops at the first
            ' projected, standard or named view.
            If HaniFlg = False Then
                swView = CType(SelecDraw.GetFirstView, SolidWorks.Interop.sldworks.View)

                Do
                    If swView.Type = swDrawingViewTypes_e.swDrawingProjectedView _
                     Or swView.Type = swDrawingViewTypes_e.swDrawingStandardView _
                     Or swView.Type = swDrawingViewTypes_e.swDrawingNamedView Then

                        Exit Do
                    End If
                    swView = CType(swView.GetNextView, SolidWorks.Interop.sldworks.View)
                Loop
            End If
            ' LoadModel makes sure the referenced model is in memory before ReferencedDocument is
            ' read.
            swView.LoadModel()

            SelecModel = swView.ReferencedDocument

            ' Mode 3 skips the configuration-specific read and mode 4 skips the file-level read,
            ' so KA or KAUC stays empty for the source that is not used. The name "" passed to
            ' CustomPropertyManager selects the document-level properties.
            If Znum <> 3 Then
                swConfig = CType(SelecModel.ConfigurationManager.ActiveConfiguration, Configuration)
                If swConfig Is Nothing = False Then
                    swConfig.CustomPropertyManager.Get2(ZokuseiMeiUC, IP, KA)
                End If
            End If

            If Znum <> 4 Then
                SelecModel.Extension.CustomPropertyManager("").Get2(ZokuseiMeiUC, IP, KAUC)
            End If

        Else

            ' Parts and assemblies are read the same way, but directly from the active document.
            If Znum <> 3 Then
                swConfig = CType(swModel.ConfigurationManager.ActiveConfiguration, Configuration)
                If swConfig Is Nothing = False Then
                    swConfig.CustomPropertyManager.Get2(ZokuseiMeiUC, IP, KA)
                End If
            End If

            If Znum <> 4 Then
                swModel.Extension.CustomPropertyManager("").Get2(ZokuseiMeiUC, IP, KAUC)
            End If
        End If

        ' WkSslash records where the chosen value came from: 0 for configuration-specific, 1 for
        ' file-level. It selects the wording of the later messages and of the dialog label.
        WkSslash = 0

        Select Case Znum

            ' Example for mode 1: KAUC "A-100" and KA "B-200" give "A-100" with WkSslash 1. If
            ' KAUC is blank, the result is "B-200" and WkSslash stays 0.
            Case 1
                '優先設定はユーザー定義プロパティ,次にコンフィギュレーション特有
                If Trim(KAUC) = "" Then
                    ZokuseiKA = KA
                Else
                    ZokuseiKA = KAUC
                    WkSslash = 1

                End If

            Case 2
                '優先設定はコンフィグラーション特有プロパティ,次にユーザー定義プロパティ
                If Trim(KA) = "" Then
                    ZokuseiKA = KAUC
                    WkSslash = 1
                Else
                    ZokuseiKA = KA
                End If

            Case 3
                ZokuseiKA = KAUC
                WkSslash = 1
            Case 4
                ZokuseiKA = KA
        End Select

        ' A blank result after any fallback ends the routine with a message naming the property.
        ' Modes 1 and 2 share one wording because either source may have been tried.
        If Trim(ZokuseiKA) = "" Then
            Select Case Znum
                Case 1
                    MsgBox("指定されたプロパティを取得できません。（プロパティ名：" & ZokuseiMeiUC & ")", MsgBoxStyle.Exclamation, "プロパティ別名保存")
                Case 2
                    MsgBox("指定されたプロパティを取得できません。（プロパティ名：" & ZokuseiMeiUC & ")", MsgBoxStyle.Exclamation, "プロパティ別名保存")
                Case 3
                    MsgBox("指定されたユーザー定義プロパティを取得できません。（プロパティ名：" & ZokuseiMeiUC & ")", MsgBoxStyle.Exclamation, "プロパティ別名保存")
                Case 4
                    MsgBox("指定されたｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有プロパティを取得できません。（プロパティ名：" & ZokuseiMeiUC & ")", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            End Select
            swModel = Nothing
            Exit Sub
        End If

        ' FnameCheck vets the value for use as a file name before it goes into the dialog.
        If FnameCheck(ZokuseiKA) = False Then
            If WkSslash = 0 Then
                MsgBox("指定されたｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有プロパティに、使用できない文字が含まれています。", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            Else
                MsgBox("指定されたユーザー定義プロパティに、使用できない文字が含まれています。", MsgBoxStyle.Exclamation, "プロパティ別名保存")
            End If
            swModel = Nothing
            Exit Sub
        End If

        ' GetPathName is empty for a document that has never been saved, which leaves the folder
        ' box blank.
        SumPath = swModel.GetPathName

        If SumPath = "" Then
            Frm_Folder1.TextFolder.Text = ""
        Else
            ' Znum is reused here for the position of the last backslash; this is possible because
            ' the mode is no longer needed. For "C:\work\a.SLDPRT" the position is 8, and Left
            ' keeps "C:\work" without the trailing separator.
            Znum = InStrRev(SumPath, "\")
            Frm_Folder1.TextFolder.Text = Left(SumPath, Znum - 1)
        End If


        '拡張子の決定
        If swModel.GetType = 2 Then
            ' Type 2 is an assembly and type 1 a part; any other type, here a drawing, gets
            ' .SLDDRW. For a drawing, the extension therefore follows the drawing even though the
            ' name came from its referenced model.
            ZokuseiKA = ZokuseiKA + ".SLDASM"
        ElseIf swModel.GetType = 1 Then
            ZokuseiKA = ZokuseiKA + ".SLDPRT"
        Else
            ZokuseiKA = ZokuseiKA + ".SLDDRW"
        End If

        Frm_Folder1.TextFile.Text = ZokuseiKA

        If WkSslash = 0 Then
            Frm_Folder1.LabelUC.Text = "(コンフィギュレーション特有プロパティ：" & ZokuseiMeiUC & ")"
        Else
            Frm_Folder1.LabelUC.Text = "(ユーザー定義プロパティ：" & ZokuseiMeiUC & ")"
        End If

        ' ShowDialog blocks until the form closes. Dispose then releases the form, because a form
        ' shown modally is not disposed when it closes.
        Pririmex_Result = Frm_Folder1.ShowDialog()
        Frm_Folder1.Dispose()
    End Sub

#End Region


    ' iSwApp変数
    Dim WithEvents iSwApp As SldWorks
    Dim iCmdMgr As ICommandManager
    Dim addinID As Integer

    ''' <summary>
    ''' Tracks the documents that already have handlers, so the document walks below skip them.
    ''' </summary>
    Private openDocs As Hashtable
    Dim SwEventPtr As SldWorks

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

    Private Function swModelView2_RepaintPostNotify() As Integer

    End Function



    ''' <summary>
    ''' Attaches the application-level events first. It then walks every open document through
    ''' GetFirstDocument and GetNext, attaching a handler to each one not yet in openDocs.
    ''' </summary>
    Sub AttachEventHandlers()
        AttachSWEvents()
        Dim swModDoc As ModelDoc2
        swModDoc = iSwApp.GetFirstDocument()
        While Not swModDoc Is Nothing
            If Not openDocs.Contains(swModDoc) Then
                AttachModelDocEventHandler(swModDoc)
            End If
            swModDoc = swModDoc.GetNext()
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
    ''' On a load notification, scans the open documents for the one whose title equals docTitle and
    ''' attaches a handler if it is not tracked yet. docPath is not consulted.
    ''' </summary>
    Function SldWorks_DocumentLoadNotify(ByVal docTitle As String, ByVal docPath As String) As Integer
        Dim swModDoc As ModelDoc2
        swModDoc = iSwApp.GetFirstDocument()
        While Not swModDoc Is Nothing
            If swModDoc.GetTitle() = docTitle Then
                If Not openDocs.Contains(swModDoc) Then
                    AttachModelDocEventHandler(swModDoc)
                End If
            End If
            swModDoc = swModDoc.GetNext()
        End While
    End Function

    Function swPartDoc_ActiveConfigChangePostNotify() As Integer
    End Function

    Function SldWorks_FileNewNotify2(ByVal newDoc As Object, ByVal doctype As Integer, ByVal templateName As String) As Integer
    End Function

    Function SldWorks_ActiveModelDocChangeNotify() As Integer
        EnableModelDocEvents()
    End Function

    ''' <summary>
    ''' Builds a part from the user's default part template by sketching a rectangle from the origin
    ''' to 0.1, 0.1 and extruding it 0.1 deep. API lengths are in metres, so the result is a 100 mm
    ''' cube.
    ''' </summary>
    Public Sub CreateCube()
        Dim TmplName As String
        TmplName = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)
        Dim swModel As ModelDoc2
        swModel = iSwApp.NewDocument(TmplName, 9, 0, 0)
        swModel.InsertSketch2(True)
        swModel.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)

        Dim swFeatureMgr As FeatureManager
        swFeatureMgr = swModel.FeatureManager
        swFeatureMgr.FeatureExtrusion(True, False, False, 0, 0, 0.1, 0, False, _
                                      False, False, False, 0, 0, False, _
                                      False, False, False, True, False, False)
    End Sub


End Class
