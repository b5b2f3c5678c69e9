' Stand-in for the CAD host's swpublished interop (SOLIDWORKS): only the add-in interface that the parts implement.
Namespace SolidWorks.Interop.swpublished

    Public Interface SwAddin
        Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

End Namespace
