Option Strict Off
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks

''' <summary>
''' The add-in class this part lacked, written in its siblings' form (009, 003): version gate, licence
''' check, and the menu ﾕｰﾃｨﾘﾃｨ › 構成編集 for assemblies, whose callback opens the component list.
''' </summary>
<ComVisible(True), Guid("2461ACBC-B544-43D6-8F55-6B253112D8B1")> _
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    Private iSwApp As SldWorks
    Private addinID As Integer

    ''' <summary>
    ''' Runs on COM registration: it lists the add-in under the host's Addins key in the machine
    ''' hive and adds a start-up entry for the current user, both named by the class GUID.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As Type)
        Dim addinKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}")
        addinKey.SetValue(Nothing, 0)
        addinKey.SetValue("Description", "SWKousei description")
        addinKey.SetValue("Title", "ElroNex")
        addinKey.Close()
        addinKey = Registry.CurrentUser.CreateSubKey("Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}")
        addinKey.SetValue(Nothing, True, RegistryValueKind.DWord)
        addinKey.Close()
    End Sub

    ''' <summary>
    ''' Removes both keys; DeleteSubKey raises an error when a key is absent, for example when
    ''' registration never ran.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        Registry.LocalMachine.DeleteSubKey("SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}")
        Registry.CurrentUser.DeleteSubKey("Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}")
    End Sub

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = ThisSW
        ' MdlCADTOOL keeps the host for the code that the menu callback runs.
        MdlCADTOOL.swApplication = ThisSW
        addinID = Cookie
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        'バージョンチェック
        Dim ver As Double = Val(Left(iSwApp.RevisionNumber(), 2))
        ' Val of the first two characters of the revision string gives the major number, so
        ' "33.0.0" gives 33 and is refused.
        If ver < 30 Or ver > 32 Then
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If regKey IsNot Nothing Then
                ' Seconds since the time stamped under value 99 by an earlier refusal; a missing
                ' value defaults to now, giving 0. Both times pass through the same format, so
                ' whole seconds are compared.
                Dim elapsed As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - CDate(regKey.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                regKey.Close()
                ' A stamp 0.5 to 30 seconds old ends the load without a message: a stamp 12 s old
                ' is silent, one 45 s old shows the message again.
                If elapsed.TotalSeconds >= 0.5 And elapsed.TotalSeconds <= 30 Then Return False
            End If
            Dim msg As String = "現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr
            If ver = 33 Then
                msg &= "SolidWorks2025は、未対応バージョンのため、組込を中止します。"
            Else
                msg &= "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(msg, MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            ' CreateSubKey opens or creates the key, so the stamp is written on the first refusal
            ' too.
            Using stamp As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                stamp.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End Using
            Return False
        End If

        'ライセンスチェック
        If Not MTimeCheck.LicCheck(True) Then Return False

        ' Only assemblies (type 2) get this menu; the host finds the callback by the name
        ' KouseiHensyu.
        iSwApp.AddMenuItem3(2, addinID, "構成編集@ﾕｰﾃｨﾘﾃｨ", 0, "KouseiHensyu", "", "構成編集", "")
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(2, "構成編集@ﾕｰﾃｨﾘﾃｨ", "")
        Return True
    End Function

    Public Sub KouseiHensyu()
        'ライセンスチェック
        If Not MTimeCheck.LicCheck(False) Then
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        Part_Syutoku()
    End Sub

End Class
