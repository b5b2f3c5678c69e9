' Stand-in for the CAD host (SOLIDWORKS): the application object. Not the real program: it keeps open documents
' (files in the stand-in's text format), user preferences by id, loaded add-ins and the menu items they add.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Namespace SolidWorks.Interop.sldworks

    ''' <summary>A menu item that an add-in registered with AddMenuItem3.</summary>
    Public Class HostMenuItem
        Public DocType As Integer
        Public Cookie As Integer
        Public Item As String
        Public Parent As String
        Public Callback As String
        Public Hint As String
        Public Function FullText() As String
            Return Item & If(Parent = "", "", "@" & Parent)
        End Function
    End Class

    ''' <summary>The host's main window (Frame): the items of a menu, for a document type.</summary>
    Public Class HostFrame
        Private ReadOnly app As SldWorksApp

        Public Sub New(ByVal app As SldWorksApp)
            Me.app = app
        End Sub

        Public Function GetSubMenus(ByVal DocType As Integer, ByVal MenuName As String) As Object
            Return app.Menus.Where(Function(m) m.DocType = DocType AndAlso m.Parent = MenuName).Select(Function(m) CObj(m.Item)).ToArray()
        End Function

        Public Function GetSubMenuCount(ByVal DocType As Integer, ByVal MenuName As String) As Integer
            Return CType(GetSubMenus(DocType, MenuName), Object()).Length
        End Function
    End Class

    <ComVisible(True), ProgId("SldWorks.Application")>
    Public Class SldWorksApp
        Implements SldWorks

        ''' <summary>Environment variable that sets RevisionNumber; its default is a version the kit accepts.</summary>
        Public Const RevisionSetting As String = "SW_REVISION"
        Public Const DefaultRevision As String = "31.1.0"

        Public ReadOnly Documents As New List(Of SwDocument)
        Public ReadOnly Menus As New List(Of HostMenuItem)
        Public ReadOnly Preferences As New Dictionary(Of String, Object)
        ''' <summary>Loaded add-ins by their full path.</summary>
        Public ReadOnly AddIns As New Dictionary(Of String, SolidWorks.Interop.swpublished.SwAddin)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly callbacks As New Dictionary(Of Integer, Object)
        Private ReadOnly cookies As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private nextCookie As Integer = 1
        Private m_active As SwDocument
        Private m_visible As Boolean = True
        Private newCount As Integer

        ''' <summary>Raised when documents or menus change, so that a host window can redraw its menus.</summary>
        Public Event Changed As EventHandler

        Public Sub RaiseChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Function RevisionNumber() As String Implements SldWorks.RevisionNumber
            ' Unlike the host, which reports the revision of the program that is running, this
            ' stub's value comes only from the environment setting or the fixed default, so any
            ' version check sees whatever the environment gives.
            Dim r = Environment.GetEnvironmentVariable(RevisionSetting)
            Return If(String.IsNullOrEmpty(r), DefaultRevision, r)
        End Function

        Public Property Visible() As Boolean Implements SldWorks.Visible
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                ' Only the flag is stored and no window is shown or hidden, unlike the host, whose
                ' main window appears or disappears with this property.
                m_visible = value
            End Set
        End Property

        '---- add-ins and menus
        ''' <summary>The main window, late-bound by the parts: its menus as the add-ins registered them.</summary>
        Public ReadOnly Property Frame() As Object Implements SldWorks.Frame
            Get
                Return New HostFrame(Me)
            End Get
        End Property

        ''' <summary>Why the last LoadAddIn failed (-1), for the host window.</summary>
        Public LastAddInError As String = ""

        Public Function LoadAddIn(ByVal FileName As String) As Integer Implements SldWorks.LoadAddIn
            Dim full = Path.GetFullPath(LocalPath(FileName))
            If AddIns.ContainsKey(full) Then Return 1
            If Not File.Exists(full) Then Return -1
            Dim addin As SolidWorks.Interop.swpublished.SwAddin
            Try
                Dim t = Assembly.LoadFrom(full).GetTypes().FirstOrDefault(Function(x) x.IsClass AndAlso Not x.IsAbstract AndAlso GetType(SolidWorks.Interop.swpublished.SwAddin).IsAssignableFrom(x))
                If t Is Nothing Then Return -1
                addin = CType(Activator.CreateInstance(t), SolidWorks.Interop.swpublished.SwAddin)
            Catch ex As Exception
                ' A DLL that can't be loaded is reported, as the real host does, not thrown at the caller.
                LastAddInError = ex.GetBaseException().Message
                Return -1
            End Try
            Dim cookie = nextCookie
            nextCookie += 1
            If Not addin.ConnectToSW(Me, cookie) Then
                ' A refused add-in is not kept: what it registered goes with it.
                Menus.RemoveAll(Function(m) m.Cookie = cookie)
                callbacks.Remove(cookie)
                RaiseChanged()
                Return 2
            End If
            AddIns(full) = addin
            cookies(full) = cookie
            RaiseChanged()
            Return 0
        End Function

        Public Function UnloadAddIn(ByVal FileName As String) As Integer Implements SldWorks.UnloadAddIn
            Dim full = Path.GetFullPath(LocalPath(FileName))
            If Not AddIns.ContainsKey(full) Then Return 1
            AddIns(full).DisconnectFromSW()
            Dim cookie = cookies(full)
            Menus.RemoveAll(Function(m) m.Cookie = cookie)
            callbacks.Remove(cookie)
            AddIns.Remove(full)
            cookies.Remove(full)
            RaiseChanged()
            Return 0
        End Function

        Public Function SetAddinCallbackInfo(ByVal ModuleHandle As Integer, ByVal AddinCallbacks As Object, ByVal Cookie As Integer) As Boolean Implements SldWorks.SetAddinCallbackInfo
            callbacks(Cookie) = AddinCallbacks
            Return True
        End Function

        Public Function AddMenuItem3(ByVal DocType As Integer, ByVal Cookie As Integer, ByVal MenuItem As String, ByVal Position As Integer, ByVal CallbackFunction As String, ByVal EnableMethod As String, ByVal HintString As String, ByVal BitmapFilePath As String) As Integer Implements SldWorks.AddMenuItem3
            ' Position, EnableMethod and BitmapFilePath are ignored in this stub: items keep the
            ' order they were added in, are always enabled and carry no image, whereas the host
            ' places the item at Position and calls EnableMethod to decide whether it is enabled.
            Dim at = MenuItem.IndexOf("@"c)
            Dim m As New HostMenuItem With {.DocType = DocType, .Cookie = Cookie, .Callback = CallbackFunction, .Hint = HintString,
                .Item = If(at < 0, MenuItem, MenuItem.Substring(0, at)), .Parent = If(at < 0, "", MenuItem.Substring(at + 1))}
            Menus.Add(m)
            RaiseChanged()
            Return Menus.Count
        End Function

        Public Function RemoveMenu(ByVal DocType As Integer, ByVal MenuItemString As String, ByVal CallbackFcnAndModule As String) As Boolean Implements SldWorks.RemoveMenu
            Dim n = Menus.RemoveAll(Function(m) m.DocType = DocType AndAlso m.FullText() = MenuItemString)
            RaiseChanged()
            Return n > 0
        End Function

        ''' <summary>The document type whose menus the host shows now: the active document's, or none.</summary>
        Public Function ActiveDocType() As Integer
            Return If(m_active Is Nothing, 0, m_active.GetType())
        End Function

        Public Function MenusForActiveDoc() As List(Of HostMenuItem)
            Dim t = ActiveDocType()
            Return Menus.Where(Function(m) m.DocType = t).ToList()
        End Function

        ''' <summary>Chooses a menu item of the active document's type by its text ("item" or "item@menu"): the host
        ''' calls the add-in's callback by name, ignoring case. False when no such item is shown.</summary>
        Public Function RunMenu(ByVal text As String) As Boolean
            Dim m = MenusForActiveDoc().FirstOrDefault(Function(x) x.Item = text OrElse x.FullText() = text)
            If m Is Nothing OrElse Not callbacks.ContainsKey(m.Cookie) Then Return False
            Dim target = callbacks(m.Cookie)
            Dim name = m.Callback
            If name.Contains("(") Then name = name.Substring(0, name.IndexOf("("c))
            Dim mi = target.GetType().GetMethod(name.Trim(), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If mi Is Nothing Then Return False
            Try
                mi.Invoke(target, New Object() {})
            Catch ex As TargetInvocationException
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            End Try
            Return True
        End Function

        '---- documents
        Public ReadOnly Property ActiveDoc() As Object Implements SldWorks.ActiveDoc
            Get
                Return m_active
            End Get
        End Property

        Public Function FindDocument(ByVal name As String) As SwDocument
            If String.IsNullOrEmpty(name) Then Return Nothing
            Dim local = LocalPath(name)
            Return Documents.FirstOrDefault(Function(d) (d.LocalFile <> "" AndAlso String.Equals(Path.GetFullPath(d.LocalFile), If(Path.IsPathRooted(local), Path.GetFullPath(local), "\0"), StringComparison.OrdinalIgnoreCase)) OrElse String.Equals(d.GetTitle(), name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Sub Activate(ByVal doc As SwDocument)
            m_active = doc
            RaiseChanged()
        End Sub

        Public Function OpenDoc6(ByVal FileName As String, ByVal Type As Integer, ByVal Options As Integer, ByVal Configuration As String, ByRef Errors As Integer, ByRef Warnings As Integer) As ModelDoc2 Implements SldWorks.OpenDoc6
            Errors = 0
            Warnings = 0
            ' Type and Options are ignored in this stub: any existing file opens, and its type
            ' comes from its extension, unlike the host, where Type gives the document type to
            ' open and Options the load options.
            Dim doc = FindDocument(FileName)
            If doc IsNot Nothing Then
                Warnings = swconst.swFileLoadWarning_e.swFileLoadWarning_AlreadyOpen
            Else
                Dim local = LocalPath(FileName)
                If Not File.Exists(local) Then
                    Errors = 2 ' file not found
                    Return Nothing
                End If
                doc = New SwDocument(Me, local, DocFile.Load(local))
                Documents.Add(doc)
            End If
            If Not String.IsNullOrEmpty(Configuration) Then doc.ShowConfiguration2(Configuration)
            Activate(doc)
            Return doc
        End Function

        ''' <summary>Opens a document file as the host's File > Open does.</summary>
        Public Function Open(ByVal fileName As String) As SwDocument
            Return CType(OpenDoc6(fileName, 0, 0, "", 0, 0), SwDocument)
        End Function

        Public Sub CloseDoc(ByVal Name As String) Implements SldWorks.CloseDoc
            Dim doc = FindDocument(Name)
            If doc Is Nothing Then Return
            Documents.Remove(doc)
            If m_active Is doc Then m_active = Documents.LastOrDefault()
            RaiseChanged()
        End Sub


        Public Function NewDocument(ByVal TemplateName As String, ByVal PaperSize As Integer, ByVal Width As Double, ByVal Height As Double) As Object Implements SldWorks.NewDocument
            ' Nothing is read from the template in this stub: the type is guessed from the start
            ' of the extension, and the new document holds only a Default configuration, whereas
            ' the host builds the document from the template file; PaperSize, Width and Height are
            ' ignored.
            Dim ext = Path.GetExtension(If(TemplateName, "")).ToLowerInvariant()
            Dim type = If(ext.StartsWith(".asm"), 2, If(ext.StartsWith(".drw"), 3, 1))
            newCount += 1
            Dim data As New DocFile
            data.GetOrAdd("Configuration", "Default")
            Dim doc As New SwDocument(Me, "", data) With {.NewType = type, .NewTitle = {"", "Part", "Assem", "Draw"}(type) & newCount}
            Documents.Add(doc)
            Activate(doc)
            Return doc
        End Function

        Public Function GetFirstDocument() As Object Implements SldWorks.GetFirstDocument
            Return Documents.FirstOrDefault()
        End Function


        Public Function ActivateDoc2(ByVal Name As String, ByVal Silent As Boolean, ByRef Errors As Integer) As Object Implements SldWorks.ActivateDoc2
            Dim doc = FindDocument(Name)
            Errors = If(doc Is Nothing, 1, 0)
            If doc IsNot Nothing Then Activate(doc)
            Return doc
        End Function

        Public Function GetActiveConfigurationName(ByVal FilePathName As String) As String Implements SldWorks.GetActiveConfigurationName
            Dim doc = FindDocument(FilePathName)
            If doc Is Nothing AndAlso File.Exists(LocalPath(FilePathName)) Then doc = New SwDocument(Me, LocalPath(FilePathName), DocFile.Load(LocalPath(FilePathName)))
            Return If(doc Is Nothing, "", doc.ActiveConfigurationName())
        End Function

        '---- preferences, kept by id
        Private Function Pref(ByVal kind As String, ByVal id As Integer, ByVal def As Object) As Object
            Dim v As Object = Nothing
            Return If(Preferences.TryGetValue(kind & id, v), v, def)
        End Function

        Public Function GetUserPreferenceToggle(ByVal UserPreferenceValue As Integer) As Boolean Implements SldWorks.GetUserPreferenceToggle
            ' An id never set in this stub reads as False, 0 or empty text, unlike the host, which
            ' answers with its own default for each preference.
            Return CBool(Pref("T", UserPreferenceValue, False))
        End Function

        Public Sub SetUserPreferenceToggle(ByVal UserPreferenceValue As Integer, ByVal OnFlag As Boolean) Implements SldWorks.SetUserPreferenceToggle
            Preferences("T" & UserPreferenceValue) = OnFlag
        End Sub

        Public Function GetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer) As Integer Implements SldWorks.GetUserPreferenceIntegerValue
            Return CInt(Pref("I", UserPreferenceValue, 0))
        End Function

        Public Function SetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer, ByVal Value As Integer) As Boolean Implements SldWorks.SetUserPreferenceIntegerValue
            Preferences("I" & UserPreferenceValue) = Value
            Return True
        End Function


        Public Function SetUserPreferenceDoubleValue(ByVal UserPreferenceValue As Integer, ByVal Value As Double) As Boolean Implements SldWorks.SetUserPreferenceDoubleValue
            Preferences("D" & UserPreferenceValue) = Value
            Return True
        End Function

        Public Function GetUserPreferenceStringValue(ByVal UserPreferenceValue As Integer) As String Implements SldWorks.GetUserPreferenceStringValue
            Return CStr(Pref("S", UserPreferenceValue, ""))
        End Function


        ''' <summary>Messages the host showed to the user (SendMsgToUser2), for a reader or a test.</summary>
        Public ReadOnly Messages As New List(Of String)

        Public Function SendMsgToUser2(ByVal Message As String, ByVal Icon As Integer, ByVal Buttons As Integer) As Integer Implements SldWorks.SendMsgToUser2
            ' Icon and Buttons are ignored in this stub: the box always shows one OK button and no
            ' chosen icon, unlike the host, which shows the icon and buttons asked for.
            Messages.Add(Message)
            Return CInt(MsgBox(Message, MsgBoxStyle.OkOnly, "SOLIDWORKS"))
        End Function
    End Class

End Namespace
