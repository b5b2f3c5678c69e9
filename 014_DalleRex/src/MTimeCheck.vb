' Gates use of the program on an external license library and keeps per-user state under
' HKCU\Software\CKIT\ followed by PROGRAM_ID. In that key, "01" holds the time of the last run and
' "03" the time the countdown dialog was last shown. "02" holds "Collection Kit" after a passed
' check and "Colection Kit" after a failed one. LicCheck reads this state, calls the library's
' initialize and check functions in that order, and shows the countdown dialog at most once per
' later day, as decided by NeedShowCountDown. Its Finally block rewrites "01" on every exit.
Imports Microsoft.Win32
Imports System.Security

Module MTimeCheck
    '
    'DLL IMPORT
    '
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    '
    'Constant declare
    '
    '--COMMON        
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"
    Public ReadOnly DefautDate As DateTime = "2010/03/01"
    ''' <summary>
    ''' Do lic check
    ''' </summary>
    ''' <param name="isBootSequence">Set True if do this lic check at boot; otherwise set False</param>
    ''' <returns>True if continue using program; other False if delay needed</returns>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean
        Dim lastCheckdate As String
        Dim machinename As String
        Dim licCheckDate As String
        Dim rsInit As Boolean
        Dim rsLic As Boolean
        Try
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If regkey Is Nothing Then
                regkey = Registry.CurrentUser.CreateSubKey("Software\CKIT\" & PROGRAM_ID)
                regkey.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regkey.SetValue("02", "Collection Kit")
                regkey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                ' With the fallback date as the last countdown time, NeedShowCountDown returns
                ' True on a first run unless the clock reads on or before that date, so a first
                ' passing check goes on to the dialog.
                licCheckDate = DefautDate
            Else
                lastCheckdate = regkey.GetValue("01", DefautDate)
                machinename = regkey.GetValue("02", "Colection Kit")
                licCheckDate = regkey.GetValue("03", DefautDate)
                Dim lastdate As DateTime = lastCheckdate
                Dim currentdate As DateTime = Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")
                Dim timeSpan = currentdate - lastdate
                ' A boot call is refused without contacting the library when "02" holds the
                ' failure marker and "01" is 0 to 30 seconds old. For example, a failed run 12
                ' seconds earlier returns False here, while 31 seconds, or a negative span from a
                ' clock set back, goes on to the checks. Because Finally still rewrites "01", each
                ' refused call restarts the 30-second window.
                If (isBootSequence AndAlso machinename = "Colection Kit" AndAlso timeSpan.TotalSeconds >= 0 And timeSpan.TotalSeconds <= 30) Then
                    Return False
                End If
            End If
            'Regular licens check - must be at top of CAA routine
            rsInit = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")
            If Not rsInit Then
                regkey.SetValue("02", "Colection Kit")
                Return False
            End If
            rsLic = swRegularLicenseCheck2(PROGRAM_ID)
            If Not rsLic Then
                regkey.SetValue("02", "Colection Kit")
                Return False
            End If
            '-SW -- end
            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            ' Reached only when both library calls returned True; the pass marker disables the
            ' boot-time refusal on the next run.
            regkey.SetValue("02", "Collection Kit")
            If Not NeedShowCountDown(licCheckDate) Then
                Return True
            End If
            ' The countdown time is stored before the dialog runs, so the dialog is skipped until
            ' a later day whatever it returns; LicCheck then returns the dialog's own result.
            regkey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            Return sShowCountDownDialog(PROGRAM_ID, "0")

        Catch
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If regkey IsNot Nothing Then
                regkey.SetValue("02", "Colection Kit")
            End If
            Return False
        Finally
            Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If regkey IsNot Nothing Then
                regkey.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when at least one whole day lies between the midnight that starts the stored
    ''' date and now. A stored time of 15:00 gives 0 days at 23:59 that same day, so False, and 1
    ''' day 8 hours at 08:00 the next day, so True.
    ''' </summary>
    Private Function NeedShowCountDown(ByVal lastCheckdate As DateTime) As Boolean
        Dim currentdate As DateTime = Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")
        Dim CheckTime As TimeSpan = currentdate - lastCheckdate.Date
        Return CheckTime.Days > 0
    End Function
End Module
