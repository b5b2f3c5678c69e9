' Test helper: while it lives, every modal window that the code under test opens (MsgBox, ShowDialog, file
' dialogs are not handled) is closed on the same thread, its caption and text recorded, and answered with the
' next queued DialogResult (OK when the queue is empty). Optional handlers may fill a dialog form before it closes.
Imports System.Reflection

Public Class ModalCloser
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of Object)
    Private WithEvents timer As New Timer With {.Interval = 50}

    ''' <summary>Each answer is a DialogResult, or an Action(Of Form) that fills the dialog and closes it itself.</summary>
    Public Sub New(ByVal ParamArray answers() As Object)
        For Each a In answers
            Me.answers.Enqueue(a)
        Next
        timer.Start()
    End Sub

    ''' <summary>All recorded texts in one string, to look for a message.</summary>
    Public ReadOnly Property AllText() As String
        Get
            Return String.Join(vbLf, Seen)
        End Get
    End Property

    Private Shared Function TextOf(ByVal f As Form) As String
        Dim parts As New List(Of String) From {f.Text}
        ' The message of a message box is drawn, not held in a control: read the form's string fields.
        For Each fi In f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If fi.FieldType Is GetType(String) AndAlso fi.DeclaringType Is f.GetType() Then
                Dim v = CStr(fi.GetValue(f))
                If Not String.IsNullOrEmpty(v) Then parts.Add(v)
            End If
        Next
        AddControlTexts(f, parts)
        Return String.Join(" | ", parts.Distinct())
    End Function

    Private Shared Sub AddControlTexts(ByVal c As Control, ByVal parts As List(Of String))
        For Each ch As Control In c.Controls
            If TypeOf ch Is Label AndAlso ch.Text <> "" Then parts.Add(ch.Text)
            AddControlTexts(ch, parts)
        Next
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Seen.Add(TextOf(f))
            Dim a = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
            If TypeOf a Is Action(Of Form) Then
                CType(a, Action(Of Form))(f)
            Else
                f.DialogResult = CType(a, DialogResult)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
