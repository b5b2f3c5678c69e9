Imports SolidWorks.Interop.sldworks

''' <summary>
''' レイヤ振分のアドイン: 図面のメニュー「レイヤ振分@ﾕｰﾃｨﾘﾃｨ」で FrmLayer を表示する。
''' </summary>
<System.Runtime.InteropServices.Guid("41a2f69c-74db-42ab-8066-2f7dec84bf14"), System.Runtime.InteropServices.ComVisible(True)> _
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    Dim iSwApp As SldWorks

    ''' <summary>
    ''' The cookie is not stored; it goes straight to the callback registration and to the menu,
    ''' which is for drawings (type 3).
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        iSwApp = ThisSW
        ' The host goes into the shared g_Hensu module of 005_EvriTix.
        g_Hensu.swApplication = ThisSW
        iSwApp.SetAddinCallbackInfo(0, Me, Cookie)
        iSwApp.AddMenuItem3(3, Cookie, "レイヤ振分@ﾕｰﾃｨﾘﾃｨ", 0, "LayerMenu", "", "レイヤ振分", "")
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        iSwApp.RemoveMenu(3, "レイヤ振分@ﾕｰﾃｨﾘﾃｨ", "")
        Return True
    End Function

    Public Sub LayerMenu()
        ' Show is modeless, so the callback returns while the form stays open.
        FrmLayer.DefInstance.Show()
    End Sub
End Class
