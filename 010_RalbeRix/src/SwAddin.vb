Option Strict Off
Option Explicit On
' The add-in's start, which the part did not hold: ConnectToSW keeps the host for SWConnection and adds the menu
' item プロパティ管理 for parts and assemblies; its callback finds the template folder and shows the main window.
Imports SolidWorks.Interop.sldworks

<Guid("6C1E0B52-3A7D-4F6B-9C41-2D8E5A7B0F13"), ComVisible(True)> _
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    Private iSwApp As SldWorks

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = CType(ThisSW, SldWorks)
        SWConnection.swApplication = iSwApp
        SWConnection.g_SwVer = Left(iSwApp.RevisionNumber, 2)
        iSwApp.SetAddinCallbackInfo(0, Me, Cookie)
        iSwApp.AddMenuItem3(2, Cookie, "プロパティ管理@ﾕｰﾃｨﾘﾃｨ", 0, "PropKanri", "", "プロパティ管理", "")
        iSwApp.AddMenuItem3(1, Cookie, "プロパティ管理@ﾕｰﾃｨﾘﾃｨ", 0, "PropKanri", "", "プロパティ管理", "")
        ConnectToSW = True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(2, "プロパティ管理@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(1, "プロパティ管理@ﾕｰﾃｨﾘﾃｨ", "")
        DisconnectFromSW = True
    End Function

    ''' <summary>Menu callback named in AddMenuItem3.</summary>
    Public Sub PropKanri()
        Call SWConnection.setIniFile()
        FrmMain.DefInstance.ShowDialog()
        FrmMain.DefInstance.Dispose()
    End Sub
End Class
