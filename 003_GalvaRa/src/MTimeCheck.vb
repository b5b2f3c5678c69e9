' Decides whether the kit may run by combining three calls into an external native library with
' timestamps and a status string kept under a per-user registry key. Value 01 holds the time of
' the previous LicCheck call, and 02 holds "Collection Kit" after a passing check and "Colection
' Kit" after a failing one. Value 03 holds the last countdown time, which NeedShowCountDown turns
' into a once-per-calendar-day decision.
Imports Microsoft.Win32
Imports System.Windows.Forms
Module MTimeCheck

    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"

    ' ライセンスの有効性を確認する関数
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByRef szProgramID As String, ByRef sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByRef szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByRef szProgramID As String, ByRef szTrialOnly As String, ByRef szTarget As String, ByRef szUseDay As String) As Boolean
    ''' <summary>
    ''' Fallback when 01 or 03 is missing; with any clock set later than it, NeedShowCountDown
    ''' returns True for it.
    ''' </summary>
    Public ReadOnly DefautDate As Date = "2010/03/01"

    ''' <summary>
    ''' 該当キットのライセンスの有効期間を検証する関数
    ''' </summary>
    ''' <param name="isBootSequence">ライセンスチェックがキットの起動直後（30秒以内）に発生している場合はTrue</param>
    ''' <returns>TrueならOK、Falseなら動かせない</returns>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean

        Dim sDate As String
        Dim sSwName As String
        Dim sDateLicCheck As String

        Dim lzfIniFileW As String

        Dim strBuf As String


        Try
            Dim reg As RegistryKey
            ' Opened writable because the branches below may update 01, 02 or 03.
            reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If reg Is Nothing Then
                ' First run: the key is created and seeded, and sDateLicCheck takes DefautDate, so
                ' a first call that passes both library checks goes on to the countdown dialog.
                reg = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                reg.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                reg.SetValue("02", "Collection Kit")
                reg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                sDateLicCheck = DefautDate
            Else
                sDate = CType(reg.GetValue("01", DefautDate), String)
                sSwName = CType(reg.GetValue("02", "Colection Kit"), String)
                sDateLicCheck = CType(reg.GetValue("03", DefautDate), String)

                ' Elapsed time since the previous LicCheck call, because the Finally block
                ' rewrites 01 on every call; formatting and reparsing the current time drops
                ' fractions of a second.
                Dim timespan As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - CDate(sDate)
                ' During boot, a previous failure less than 30 seconds ago refuses at once: a
                ' failure at 10:00:00 and a retry at 10:00:20 give 20 seconds, so False is
                ' returned without calling the library.
                If isBootSequence AndAlso (sSwName = "Colection Kit") AndAlso timespan.TotalSeconds >= 0 And timespan.TotalSeconds <= 30 Then
                    Return False
                End If
            End If


            Dim sTrialOnly As String
            Dim sSwType As String
            Dim sDayNum As String
            Dim bInitFlag As Boolean
            Dim bChkFlag As Boolean

            sTrialOnly = PROGRAM_ID
            sSwType = "0"
            sDayNum = "SW2020/SW2021/SW2022"
            lzfIniFileW = "30"
            ' Environment setup must succeed before the regular license check runs; all four
            ' arguments go by reference as strings.
            bInitFlag = sEnviromentInitialize(sTrialOnly, sSwType, sDayNum, lzfIniFileW)

            If bInitFlag = False Then
                ' Marks the failure so the boot-time rule above can refuse a quick retry.
                reg.SetValue("02", "Colection Kit")
                Return False
            End If

            lzfIniFileW = PROGRAM_ID
            bChkFlag = swRegularLicenseCheck2(lzfIniFileW)
            If bChkFlag = False Then
                reg.SetValue("02", "Colection Kit")
                Return False
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")

            ' Both library checks passed, so the status goes back to the passing value.
            reg.SetValue("02", "Collection Kit")
            ' Later calls on the same calendar day return True here without the dialog.
            If NeedShowCountDown(CDate(sDateLicCheck)) = False Then
                Return True
            End If

            ' Written before the dialog, so a later call the same day skips it even when the
            ' dialog returns False.
            reg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

            lzfIniFileW = PROGRAM_ID
            strBuf = "0"

            Return sShowCountDownDialog(lzfIniFileW, strBuf)

        Catch
            ' Any exception, such as a missing library or a failing registry write, counts as a
            ' failed check and marks 02.
            Dim regerr As RegistryKey
            regerr = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not regerr Is Nothing Then
                regerr.SetValue("02", "Colection Kit")
            End If
            Return False
        Finally
            ' Runs on every exit path, including the early Return statements, so 01 holds the time
            ' of the latest call.
            Dim regN As RegistryKey
            regN = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not regN Is Nothing Then
                regN.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
    End Function

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean

        Dim span As Integer

        ' Days counts from midnight of the last check date: a check yesterday at 23:00 and now
        ' 00:10 gives 1 day 10 minutes, so span is 1 and the dialog is due; a check earlier today
        ' gives 0.
        span = (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days

        Return span > 0
    End Function

End Module
