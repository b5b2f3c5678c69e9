Option Explicit On

Imports SolidWorks.Interop.swpublished
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

' The part's start: one menu item for parts and assemblies that shows Form1 (modeless, as its handlers hide and
' show it). The part has no licence or version check.
<System.Runtime.InteropServices.Guid("5B0E4C62-3A8F-4D1E-9C27-7E1D2F6A0B41")> _
<System.Runtime.InteropServices.ComVisible(True)> _
Public Class SwAddin

    Implements SolidWorks.Interop.swpublished.SwAddin

    Dim iSwApp As SldWorks
    Dim addinID As Integer

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = CType(ThisSW, SldWorks)
        swApplication = iSwApp
        addinID = Cookie
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocPART, addinID, "スケッチ作成@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexCydeBex", "", "スケッチ作成", "")
        iSwApp.AddMenuItem3(swDocumentTypes_e.swDocASSEMBLY, addinID, "スケッチ作成@ﾕｰﾃｨﾘﾃｨ", 0, "PririmexCydeBex", "", "スケッチ作成", "")
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocPART, "スケッチ作成@ﾕｰﾃｨﾘﾃｨ", "")
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocASSEMBLY, "スケッチ作成@ﾕｰﾃｨﾘﾃｨ", "")
        Return True
    End Function

    'スケッチ作成
    Public Sub PririmexCydeBex()
        Dim frm As New Form1
        frm.Show()
    End Sub

End Class
