' Declares the controls and lifecycle of a Windows Forms options dialog, the designer-maintained
' half of a partial class. The constructor builds the control tree through InitializeComponent,
' and Dispose releases the components container before handing off to the base form. Each control
' is a Public WithEvents field, so other code can read settings straight from the controls and
' Handles clauses can bind to their events. Three private fields carry state between the form's
' own handlers. Option Strict Off permits late-bound member calls, which applies to values typed
' Object such as FS.
Option Strict Off
Option Explicit On


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frm_TIFオプション
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can attach to this tooltip; it only
    ''' supplies hover text for other controls.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Radio buttons sharing one container are mutually exclusive at run time, so at most one per
    ''' container is checked; WithEvents lets handlers in the class use clauses such as Handles
    ''' Op_0.CheckedChanged.
    ''' </summary>
    Public WithEvents Op_0 As System.Windows.Forms.RadioButton
    Public WithEvents Op_3 As System.Windows.Forms.RadioButton
    Public WithEvents Op_4 As System.Windows.Forms.RadioButton
    Public WithEvents Op_1 As System.Windows.Forms.RadioButton
    Public WithEvents Op_2 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents CancelCmd As System.Windows.Forms.Button
    Public WithEvents OkCmd As System.Windows.Forms.Button
    Public WithEvents SEOption2 As System.Windows.Forms.RadioButton
    Public WithEvents SEOption1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents ch_Scale As System.Windows.Forms.CheckBox
    Public WithEvents cmb_Font As System.Windows.Forms.ComboBox
    Public WithEvents cmb_LineType As System.Windows.Forms.ComboBox
    Public WithEvents cmb_Version As System.Windows.Forms.ComboBox
    Public WithEvents Ch_hq As System.Windows.Forms.CheckBox
    Public WithEvents MDist As System.Windows.Forms.TextBox
    Public WithEvents Ch_Merge As System.Windows.Forms.CheckBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents F_DXFDWG As System.Windows.Forms.GroupBox
    Public WithEvents PDFCheck51 As System.Windows.Forms.CheckBox
    Public WithEvents PDFCheck31 As System.Windows.Forms.CheckBox
    Public WithEvents PDFCheck2 As System.Windows.Forms.CheckBox
    Public WithEvents PDFCheck1 As System.Windows.Forms.CheckBox
    Public WithEvents F_PDF As System.Windows.Forms.GroupBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents F_TIFF As System.Windows.Forms.GroupBox
    Public WithEvents eDrawCk1 As System.Windows.Forms.CheckBox
    Public WithEvents eDrawCk2 As System.Windows.Forms.CheckBox
    Public WithEvents eDrawCk3 As System.Windows.Forms.CheckBox
    Public WithEvents F_EDRAW As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Ch_All As System.Windows.Forms.CheckBox
    Public WithEvents MSheet_1 As System.Windows.Forms.RadioButton
    Public WithEvents MSheet_2 As System.Windows.Forms.RadioButton
    Public WithEvents MSheet_0 As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents PMSHeet_1 As System.Windows.Forms.RadioButton
    Public WithEvents PMSHeet_2 As System.Windows.Forms.RadioButton
    Public WithEvents PMSHeet_0 As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents EMSheet_1 As System.Windows.Forms.RadioButton
    Public WithEvents EMSheet_2 As System.Windows.Forms.RadioButton
    Public WithEvents EMSheet_0 As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents TMSheet_1 As System.Windows.Forms.RadioButton
    Public WithEvents TMSheet_2 As System.Windows.Forms.RadioButton
    Public WithEvents TMSheet_0 As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Ch_User As System.Windows.Forms.CheckBox
    Public WithEvents cmd_Setmap As System.Windows.Forms.Button
    Public WithEvents Ch_Export As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' WithEvents lets the class handle this dialog's events such as FileOk; the dialog appears
    ''' only when code calls ShowDialog, which blocks until the user closes it.
    ''' </summary>
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents T_Map As System.Windows.Forms.TextBox
    Public WithEvents Ch_NotLayer As System.Windows.Forms.CheckBox
    Public WithEvents PDFCheck41 As System.Windows.Forms.CheckBox
    Public WithEvents PDFCheck61 As System.Windows.Forms.CheckBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents eDrawCk4 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents HqDpi2 As System.Windows.Forms.ComboBox
    Public WithEvents HqDpi1 As System.Windows.Forms.ComboBox
    Public WithEvents PDFCheck71 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Starts as Nothing until some handler assigns it.
    ''' </summary>
    Private Dstyle As String
    ''' <summary>
    ''' Starts False on each new instance of the form; it becomes True only where code assigns it.
    ''' </summary>
    Private ok As Boolean
    ''' <summary>
    ''' Typed Object, so with Option Strict Off member access on it is resolved at run time and an
    ''' unsupported member fails only when that call executes; it starts as Nothing.
    ''' </summary>
    Private FS As Object
    '*------------------------------------------------------------------------------------
    '*     TIFF,EDRAWのオプションフォーム
    '*------------------------------------------------------------------------------------

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, not finalization, so managed
        ' components are released only then; the Nothing check covers forms where the container
        ' was never created.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the form's window handle and child controls are released even when
        ' components was Nothing.
        MyBase.Dispose(Disposing)
    End Sub
End Class
