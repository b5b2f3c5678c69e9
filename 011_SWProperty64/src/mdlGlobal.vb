' What the part's code uses but the part did not hold: the globals of a run and three small helpers.
' fncSysIniRead and fncWriteValueString come from 014_DalleRex's mdlCommon by project reference.
Imports System.Runtime.InteropServices
Module mdlGlobal
    Public swApplication As SolidWorks.Interop.sldworks.SldWorks
    Public g_SwVer As Short
    ''' <summary>"file??????configuration???VP" from the menu click; Main_Renamed consumes it, g_strCmndHz keeps it.</summary>
    Public g_strCmnd As String
    Public g_strCmndHz As String
    Public g_Menu As String
    Public g_INIFile As String
    Public g_Show As Boolean
    Public g_Size As Boolean
    Public g_Height As Integer
    Public g_Width As Integer
    Public g_MaxSW As String
    ''' <summary>0: Main_Renamed makes a new form and shows it; 1: it refills the form already shown.</summary>
    Public g_Load As Integer

    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>The number of commas in the text.</summary>
    Public Function CheckComma(ByVal strText As String) As Integer
        CheckComma = Len(strText) - Len(Replace(strText, ",", ""))
    End Function

    ''' <summary>Evaluated-value columns are named after their raw column with "(評価値)" added.</summary>
    Public Function ColumnNameIsForEvaluatedValue(ByVal strName As String) As Boolean
        ColumnNameIsForEvaluatedValue = Right(strName, Len(EVALUATED_VALUE_COLUMN_NAME)) = EVALUATED_VALUE_COLUMN_NAME
    End Function
End Module
