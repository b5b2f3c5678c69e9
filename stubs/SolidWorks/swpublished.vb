' Stand-in for the CAD host's swpublished interop (SOLIDWORKS): only the add-in interface that the parts implement.
Namespace SolidWorks.Interop.swpublished

    Public Interface ISwAddin
        Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface

    ''' <summary>As in the real interop, SwAddin is ISwAddin under the name the add-ins implement.</summary>
    Public Interface SwAddin
        Inherits ISwAddin
    End Interface

End Namespace
