' Stand-in for the CAD host's program (SOLIDWORKS): not the real host. A plain window whose menus hold what the
' loaded add-ins registered for the active document's type. Options:
'   --kit <folder>     load every add-in <folder>/<T>/addins/<T>.dll
'   --addin <dll>      load one add-in (may repeat)
'   --open <document>  open a document in the stand-in's text format (may repeat; the last is active)
'   --menu <item>      choose a menu item by its text once all is loaded
'   --exit             close when the chosen item returns (for a run from a script)
' The host runs in an application domain of its own, with no managed entry assembly, as add-ins see it under
' the real host: My.Application.Info.DirectoryPath is then the add-in's own folder.
Imports System.IO
Imports SolidWorks.Interop.sldworks

Public Module HostMain

    Public Sub Main(ByVal args() As String)
        Dim domain = AppDomain.CreateDomain("SwHost", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("args", args)
        domain.DoCallBack(AddressOf RunHost)
    End Sub

    Private Sub RunHost()
        Dim args = CType(AppDomain.CurrentDomain.GetData("args"), String())
        Application.EnableVisualStyles()
        Dim app As New SldWorksApp()
        Dim form As New HostWindow(app)
        Dim menu As String = Nothing, quit = False
        Dim i = 0
        While i < args.Length
            Dim a = args(i)
            Dim v = If(i + 1 < args.Length, args(i + 1), "")
            Select Case a
                Case "--kit"
                    For Each d In Directory.GetDirectories(v).OrderBy(Function(x) x)
                        Dim dll = Path.Combine(d, "addins", Path.GetFileName(d) & ".dll")
                        If File.Exists(dll) Then form.LoadAddIn(dll)
                    Next
                    i += 1
                Case "--addin" : form.LoadAddIn(v) : i += 1
                Case "--open"
                    If app.Open(Path.GetFullPath(v)) Is Nothing Then form.Log("not found: " & v)
                    i += 1
                Case "--menu" : menu = v : i += 1
                Case "--exit" : quit = True
            End Select
            i += 1
        End While
        If menu IsNot Nothing Then
            AddHandler form.Shown, Sub()
                                       form.Choose(menu)
                                       If quit Then form.Close()
                                   End Sub
        End If
        Application.Run(form)
    End Sub
End Module

Public Class HostWindow
    Inherits Form

    Private ReadOnly app As SldWorksApp
    Private ReadOnly bar As New MenuStrip()
    Private ReadOnly logBox As New ListBox() With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal app As SldWorksApp)
        Me.app = app
        Text = "SOLIDWORKS (stand-in)"
        Size = New Size(720, 420)
        Controls.Add(logBox)
        Controls.Add(bar)
        MainMenuStrip = bar
        AddHandler app.Changed, Sub() Redraw()
        Redraw()
    End Sub

    Public Sub Log(ByVal line As String)
        logBox.Items.Add(line)
        Console.WriteLine(line)
    End Sub

    Public Sub LoadAddIn(ByVal dll As String)
        Dim r As Integer
        Try
            r = app.LoadAddIn(dll)
        Catch ex As Exception
            r = -1
            Log(Path.GetFileName(dll) & ": " & ex.GetBaseException().Message)
        End Try
        Log(Path.GetFileName(dll) & ": " & If(r = 0, "loaded", If(r = 2, "not loaded (the add-in refused to connect)", If(r = 1, "already loaded", "failed: " & app.LastAddInError))))
    End Sub

    Public Sub Choose(ByVal item As String)
        Try
            If Not app.RunMenu(item) Then Log("no menu item " & item & " for this document")
        Catch ex As Exception
            Log(item & ": " & ex.GetBaseException().ToString())
        End Try
    End Sub

    Private Sub Redraw()
        bar.Items.Clear()
        Dim file As New ToolStripMenuItem("ファイル")
        file.DropDownItems.Add("開く...", Nothing, Sub()
                                                     Using d As New OpenFileDialog()
                                                         If d.ShowDialog(Me) = DialogResult.OK Then app.Open(d.FileName)
                                                     End Using
                                                 End Sub)
        Dim win As New ToolStripMenuItem("ウィンドウ")
        For Each d In app.Documents
            Dim doc = d
            win.DropDownItems.Add(doc.GetTitle(), Nothing, Sub() app.Activate(doc))
        Next
        bar.Items.Add(file)
        For Each group In app.MenusForActiveDoc().GroupBy(Function(m) m.Parent)
            Dim top As New ToolStripMenuItem(If(group.Key = "", "(menu)", group.Key))
            For Each m In group
                Dim text = m.Item
                top.DropDownItems.Add(text, Nothing, Sub() Choose(text))
            Next
            bar.Items.Add(top)
        Next
        bar.Items.Add(win)
        Dim active = TryCast(app.ActiveDoc, SwDocument)
        Text = "SOLIDWORKS (stand-in)" & If(active Is Nothing, "", " - " & active.GetTitle())
    End Sub
End Class
