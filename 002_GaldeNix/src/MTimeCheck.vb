' Gates program start on a license check backed by native calls in btm64si.dll, keeping state
' under one current-user registry key. Value 01 stamps each call's exit time, 02 holds "Collection
' Kit" after success or "Colection Kit" after a failure, and 03 holds the last time the countdown
' dialog was shown. LicCheck reads these, initializes the environment, checks the license, and
' asks NeedShowCountDown whether the dialog is due.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Public Module MTimeCheck

    ' Program IDに依存するコードです。
    ' Const PROGRAM_ID As String の
    ' 値を書き換えてください。

    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"

    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    ''' <summary>
    ''' Fallback when 01 or 03 are absent, and the value of 03 on a freshly created key.
    ''' </summary>
    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean
        Dim rst As Boolean
        Dim RegKeys001 As Microsoft.Win32.RegistryKey
        Try
            RegKeys001 = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            Dim lastcheckDate As String = ""
            Dim LastStartDate As String = ""
            If RegKeys001 Is Nothing Then

                RegKeys001 = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                RegKeys001.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                RegKeys001.SetValue("02", "Collection Kit")
                RegKeys001.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

                ' Compared with this default, any later clock makes NeedShowCountDown true, so the
                ' dialog shows on the first run.
                LastStartDate = DefautDate
            Else
                Dim sTWork1 As String = CType(RegKeys001.GetValue("01", DefautDate), String)
                lastcheckDate = CType(RegKeys001.GetValue("02", "Colection Kit"), String)
                LastStartDate = CType(RegKeys001.GetValue("03", DefautDate), String)
                Dim dateCheck As Date = CType(sTWork1, Date)
                ' Formatting to whole seconds and parsing back drops sub-second precision before
                ' subtracting.
                Dim t As TimeSpan = CType(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"), Date) - dateCheck
                ' A boot within 0 to 30 seconds of a failed call is refused without calling the
                ' DLL: 01 at 10:00:00 and now 10:00:20 gives 20 seconds, so False; the Finally
                ' block then restamps 01.
                If isBootSequence _
                    AndAlso lastcheckDate = "Colection Kit" _
                    AndAlso t.TotalSeconds >= 0 _
                    And t.TotalSeconds <= 30 Then
                    Return False
                End If
            End If

            Dim EnvIniRst As Boolean
            EnvIniRst = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")

            If EnvIniRst = False Then
                RegKeys001.SetValue("02", "Colection Kit")
                Return False
            End If

            Dim lnsrst As Boolean

            lnsrst = swRegularLicenseCheck2(PROGRAM_ID)

            If Not lnsrst Then

                RegKeys001.SetValue("02", "Colection Kit")
                Return False
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")

            RegKeys001.SetValue("02", "Collection Kit")

            If NeedShowCountDown(CDate(LastStartDate)) Then

                RegKeys001.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                rst = sShowCountDownDialog(PROGRAM_ID, "0")
            Else
                rst = True
            End If

        Catch ex As Exception
            ' Marks failure so a boot within the next 30 seconds is refused at the check above.
            RegKeys001 = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not RegKeys001 Is Nothing Then
                RegKeys001.SetValue("02", "Colection Kit")
            End If
            rst = False
        Finally
            ' Runs on every exit, including the early Returns, so 01 always reflects the latest
            ' call.
            RegKeys001 = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not RegKeys001 Is Nothing Then
                RegKeys001.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
        Return rst
    End Function

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean

        ' Measures from midnight of the last date, so any later calendar day counts: last at
        ' 23:59, now 00:01 next day gives 1 day 1 minute, Days = 1.
        Return (CType(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"), Date) - lastCheckdate.Date).Days > 0

    End Function

End Module
