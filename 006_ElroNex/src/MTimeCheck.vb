' Decides whether the add-in may run, using three values under a per-program key in HKCU: "01"
' holds the time of the latest call, "02" holds a marker whose spelling records whether the last
' check passed, and "03" holds the time the countdown dialog was last shown. LicCheck first
' applies a 30-second guard on boot. It then runs the two external DLL checks in order and shows
' the countdown dialog only when NeedShowCountDown finds a new calendar day. The Finally block
' stamps "01" on every exit, including early returns, and that stamp is what the boot guard
' measures against.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports Microsoft.Win32

Module MTimeCheck


    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"
    ''' <summary>
    ''' Used when "01" or "03" is missing; on a brand-new key it makes NeedShowCountDown return
    ''' True, so the countdown dialog appears on first use.
    ''' </summary>
    Public ReadOnly DefautDate As Date = "2010/03/01"

    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean

        Try
            Dim regKeyProgPath As String = "Software\CKIT\" & PROGRAM_ID
            Dim regKeyItems As RegistryKey = Registry.CurrentUser.OpenSubKey(regKeyProgPath, True)
            Dim lastCheck As String

            If regKeyItems Is Nothing = True Then
                ''//プログラムキーがなければ今までに使われたことがないものと見做す                
                regKeyItems = Registry.CurrentUser.CreateSubKey(regKeyProgPath)
                regKeyItems.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                regKeyItems.SetValue("02", "Collection Kit")
                regKeyItems.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                lastCheck = CStr(DefautDate)
            Else
                ' Values are read back as strings and parsed with CDate, so an unparseable value
                ' raises, and the Catch block returns False.
                Dim lastDate As String = CStr(regKeyItems.GetValue("01", DefautDate))
                Dim funcType As String = CStr(regKeyItems.GetValue("02", "Colection Kit"))
                lastCheck = CStr(regKeyItems.GetValue("03", DefautDate))

                Dim swLastDate As Date = CDate(lastDate)
                Dim ts As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - swLastDate

                ' The one-l spelling in "02" is written after every failed check, and the two-l
                ' spelling is written after a pass or on a new key. So a boot call is refused only
                ' if it comes within 30 seconds of a call that failed. A negative span, for a
                ' clock set back, does not trigger the guard.
                If isBootSequence AndAlso funcType = "Colection Kit" AndAlso ts.TotalSeconds >= 0 And ts.TotalSeconds <= 30 Then
                    ''前回のガードベースの再立ち上がり時最小待ち時間内(30sec)の再起動ならON
                    'ガードベースの再立ち上がり直後にCOMPirLで多重起動しないためのガード処理
                    Return False
                End If
            End If

            Dim lRet As Boolean
            ' The initialization must run before swRegularLicenseCheck2. Each failure marks "02"
            ' as failed before returning False.
            lRet = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")
            If lRet = False Then
                regKeyItems.SetValue("02", "Colection Kit")
                Return False
            End If

            lRet = swRegularLicenseCheck2(PROGRAM_ID)
            If lRet = False Then
                regKeyItems.SetValue("02", "Colection Kit")
                Return False
            End If

            ''//正規品ユーザーコード作成用フォルダー作成
            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            ' Marks the pass so that the boot guard in the next call cannot fire.
            regKeyItems.SetValue("02", "Collection Kit")



            ' With "03" from an earlier day, the dialog is shown; on the same day the call returns
            ' True at once.
            If NeedShowCountDown(lastCheckdate:=CDate(lastCheck)) = False Then
                Return True
            End If

            ' "03" is stamped before the dialog, so the dialog shows once per day whatever it
            ' returns; its result becomes the function's result.
            regKeyItems.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            Return sShowCountDownDialog(PROGRAM_ID, "0")
        Catch
            ' regKeyItems from the Try block is out of scope here, so the key is reopened; it can
            ' be Nothing if the failure came before the key was created.
            Dim regKeyItems As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If regKeyItems Is Nothing = False Then
                regKeyItems.SetValue("02", "Colection Kit")
            End If
            Return False
        Finally
            ' Runs after every Return, so "01" always ends up as the time of the latest call, pass
            ' or fail.
            Dim regKeyItems As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\" & PROGRAM_ID, True)
            If regKeyItems Is Nothing = False Then
                regKeyItems.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try


    End Function

    ''' <summary>
    ''' Subtracts the midnight of the last check's day from the current time, truncated to whole
    ''' seconds by the format round-trip. For example, a check yesterday at 15:00 and now today at
    ''' 00:30 gives 1 day 0:30, so Days = 1 and the result is True. Any time later on the same day
    ''' gives Days = 0.
    ''' </summary>
    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean
        Dim ts As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date
        If ts.Days > 0 Then Return True
        Return False
    End Function

End Module
