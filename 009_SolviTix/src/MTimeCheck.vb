' Decides whether the program may start by calling the licence routines of an external native
' library, and shows a countdown dialog at most once per calendar day. LicCheck keeps its state
' under a per-program key in the current user's registry. Value "01" holds the time of the last
' call, "02" holds a marker string and "03" holds when the countdown was last shown. Every exit
' rewrites "01", so a boot call made soon after a failed one can skip the checks.
Option Explicit On

Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices

Module MTimeCheck

    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"

    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" Alias "sShowCountDownDialog" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" Alias "swRegularLicenseCheck2" (ByVal szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" Alias "sEnviromentInitialize" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    ''' <summary>
    ''' Fallback for missing registry dates; on first run it also becomes the countdown date, so the
    ''' dialog is due immediately.
    ''' </summary>
    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    ''' <summary>
    ''' 有効期限内かのチェック（ならカウントダウン表示）
    ''' </summary>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean
        Try
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            Dim lastchecKdate As String
            Dim lastOpen As String
            Dim registCheckDate As String
            If (rk Is Nothing) Then
                rk = Registry.CurrentUser.CreateSubKey("Software\CKIT\" & PROGRAM_ID)
                rk.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                rk.SetValue("02", "Collection Kit")
                rk.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                registCheckDate = DefautDate
            Else
                lastchecKdate = CStr(rk.GetValue("01", DefautDate))
                lastOpen = CStr(rk.GetValue("02", "Colection Kit"))
                registCheckDate = CStr(rk.GetValue("03", DefautDate))
                Dim lastDateTime As DateTime = CDate(lastchecKdate)
                Dim subtract As System.TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastDateTime
                ' Example: if the previous call ended at 10:00:00 with "02" holding "Colection
                ' Kit", a boot call at 10:00:20 sees a 20-second gap and returns False without any
                ' check; a negative gap from a clock set back does not qualify.
                If isBootSequence And (lastOpen = "Colection Kit") And subtract.TotalSeconds >= 0 And _
                    (subtract.TotalSeconds <= 30) Then
                    '連続的起動ならばライセンスチェック全スルー
                    Return False
                End If

            End If

            If Not sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30") Then
                ' "Colection Kit" is written on every failed path and "Collection Kit" only on
                ' success, and only the former enables the early return above.
                rk.SetValue("02", "Colection Kit")
                Return False    '警告を出さずに終了
            End If

            If Not swRegularLicenseCheck2(PROGRAM_ID) Then
                rk.SetValue("02", "Colection Kit")
                Return False
            End If

            '出力ディレクトリの作成
            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")

            rk.SetValue("02", "Collection Kit")

            If Not NeedShowCountDown(CDate(registCheckDate)) Then
                'カウントダウンの必要なし
                Return True
            End If
            ' Stamping "03" before the dialog means later calls on the same day skip it; the
            ' dialog's own result becomes LicCheck's result.
            rk.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            Return sShowCountDownDialog(PROGRAM_ID, "0")


        Catch
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If (rk Is Nothing = False) Then
                rk.SetValue("02", "Colection Kit")
            End If
            Return False
        Finally
            ' A Finally block runs after every return, including the early ones, so the 30-second
            ' window is measured from the end of the previous call.
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If Not rk Is Nothing Then
                rk.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Compares now with midnight of the last countdown date, e.g. last shown 2010/03/01 15:00: at
    ''' 23:59 that day Days is 0, the next morning it is 1 and the dialog is due.
    ''' </summary>
    Private Function NeedShowCountDown(ByVal lastCheckdate As DateTime) As Boolean
        Return (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days > 0
    End Function
End Module
