Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished

''' <summary>
''' 公差設定のアドイン: メニュー「公差設定@ﾕｰﾃｨﾘﾃｨ」(部品・アセンブリ) から KosaSet を呼ぶ。
''' </summary>
<System.Runtime.InteropServices.Guid("1e85ea87-bc7b-470e-b6ee-9b7cdb1a76c6"), System.Runtime.InteropServices.ComVisible(True)> _
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    Dim iSwApp As SldWorks
    Dim addinID As Integer

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = ThisSW
        ' The host is also handed to mKosa, whose KosaSet the menu callback runs.
        mKosa.swApplication = ThisSW
        addinID = Cookie
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)

        ' Val of the first two characters gives the major revision: "31.1.0" gives 31 and passes,
        ' "33.0.0" gives 33 and is refused.
        Dim ver As Double = Val(Left(iSwApp.RevisionNumber(), 2))
        If ver < 30 Or ver > 32 Then
            MsgBox("現在、使用中のツールはSolidWorks2024対応版です。" & vbCr & vbCr & "未対応バージョンのため、組込を中止します。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Return False
        End If
        ' A failed licence check refuses the load before any menu item is added.
        If Not MTimeCheck.LicCheck(True) Then Return False

        ' Document types 1 and 2 are part and assembly; the host finds the callback by the name
        ' KosaSetMenu, so that Sub's name must match.
        iSwApp.AddMenuItem3(1, addinID, "公差設定@ﾕｰﾃｨﾘﾃｨ", 0, "KosaSetMenu", "", "公差設定", "")
        iSwApp.AddMenuItem3(2, addinID, "公差設定@ﾕｰﾃｨﾘﾃｨ", 0, "KosaSetMenu", "", "公差設定", "")
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(1, "公差設定@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(2, "公差設定@ﾕｰﾃｨﾘﾃｨ", "")
        Return True
    End Function

    Public Sub KosaSetMenu()
        ' The licence is checked again on every use, with False instead of the True given at load.
        If MTimeCheck.LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", MsgBoxStyle.Exclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        mKosa.KosaSet()
    End Sub
End Class
