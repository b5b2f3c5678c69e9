' Declares the designer-generated half of a Windows Forms dialog: its child controls (two tab
' pages, list views with column headers, text boxes, a combo box and button sets grouped by name
' suffix), plus construction and disposal. The constructor builds the controls through
' InitializeComponent and only then calls Form_Initialize_Renamed. Shared fields hold one default
' instance and a flag for its creation. Declarations bind ANSI Win32 routines for reading and
' writing INI-style profile data and for copying or deleting files.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEditProp
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'フォームは Windows フォーム デザイナで必要です。
		InitializeComponent()
		' This must stay after InitializeComponent, because the controls created there are still
		' Nothing before it runs.
		Form_Initialize_Renamed()
	End Sub

	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call, so managed components are released
		' only then; the base cleanup runs in either case.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents lblTemp_t As System.Windows.Forms.Label
    Public WithEvents _lstTemp_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents lstTemp As System.Windows.Forms.ListView
    Public WithEvents cmdDelete_t As System.Windows.Forms.Button
    Public WithEvents cmdAdd_t As System.Windows.Forms.Button
	Public WithEvents txtTemp As System.Windows.Forms.TextBox
	Public WithEvents fraTemp As System.Windows.Forms.GroupBox
    Public WithEvents _tabProp_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents lblProp_p As System.Windows.Forms.Label
	Public WithEvents lblTemp_p As System.Windows.Forms.Label
	Public WithEvents lblNew_p As System.Windows.Forms.Label
	Public WithEvents lblSelect_p As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Public WithEvents _lstProp_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lstProp_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents lstProp As System.Windows.Forms.ListView
	Public WithEvents cmdUp_p As System.Windows.Forms.Button
	Public WithEvents cmdDown_p As System.Windows.Forms.Button
	Public WithEvents txtProp As System.Windows.Forms.TextBox
    Public WithEvents _lstSelect_P_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lstSelect_P_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents lstSelect_P As System.Windows.Forms.ListView
	Public WithEvents cmdMoveL_p As System.Windows.Forms.Button
	Public WithEvents cmdMoveR_p As System.Windows.Forms.Button
	Public WithEvents cmdAdd_p As System.Windows.Forms.Button
	Public WithEvents cmdDelete_p As System.Windows.Forms.Button
    Public WithEvents _tabProp_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdDelete_d As System.Windows.Forms.Button
	Public WithEvents cmdAdd_d As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
#End Region
    ''' <summary>
    ''' Instance fields, so each form object keeps its own pair, unlike the Shared fields below.
    ''' </summary>
    Private m_intLstFlagP As Short
    Private m_intLstFlagD As Short
    ''' <summary>
    ''' Shared, so one default instance and one creation flag exist for the whole process rather
    ''' than per form.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmEditProp
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' The caller must pass a preallocated buffer of nSize characters, which is filled with
    ''' null-separated key=value pairs ending in a double null; the return value is the number of
    ''' characters copied.
    ''' </summary>
    Private Declare Function GetPrivateProfileSection Lib "KERNEL32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' LPStr marshalling matches the ANSI "A" entry point; a Nothing key removes the whole section,
    ''' and a Nothing value removes only that key.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' A nonzero bFailIfExists makes the copy fail when the target already exists; zero overwrites
    ''' it.
    ''' </summary>
    Private Declare Function CopyFile Lib "KERNEL32" Alias "CopyFileA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpExistingFileName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer
    ''' <summary>
    ''' This returns zero when the file cannot be deleted.
    ''' </summary>
    Private Declare Function DeleteFile Lib "KERNEL32" Alias "DeleteFileA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
End Class
