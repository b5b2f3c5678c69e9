' What 015 lacked, written for the kit (not a stand-in): the add-in settings form. Each kit tool as F_Manual lists
' it, with a tick for loading at start, kept where RegisterFunction keeps it:
' HKCU\Software\SolidWorks\AddInsStartup\{guid of the tool's add-in class}, default value 1 or 0.
Imports Microsoft.Win32
Public Class F_Addin
    Dim tools As List(Of String())

    Private Shared Function StartupKey(ByVal dll As String) As String
        Dim t As Type = Reflection.Assembly.LoadFrom(dll).GetTypes().First(Function(x) x.IsClass AndAlso GetType(SolidWorks.Interop.swpublished.SwAddin).IsAssignableFrom(x))
        Return "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
    End Function

    Private Sub F_Addin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tools = Ckit.KitTools()
        For Each t In tools
            Dim k As RegistryKey = Registry.CurrentUser.OpenSubKey(StartupKey(t(1)), False)
            CheckedListBox1.Items.Add(t(0), k IsNot Nothing AndAlso CInt(k.GetValue(Nothing, 0)) <> 0)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        For i = 0 To tools.Count - 1
            Registry.CurrentUser.CreateSubKey(StartupKey(tools(i)(1))).SetValue(Nothing, If(CheckedListBox1.GetItemChecked(i), 1, 0), RegistryValueKind.DWord)
        Next
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
