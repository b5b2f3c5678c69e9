' Gates program start on a license check and records its outcome in a per-user registry key. The
' key holds the time of the last check, a status marker and the last time the count-down dialog
' was shown. The marker is "Collection Kit" on success and "Colection Kit" on failure. A boot call
' with a failed marker within 30 seconds of the previous check is refused without calling the DLL.
' After a success, NeedShowCountDown decides whether the dialog shows, and its result becomes the
' return value.
Imports Microsoft.Win32

Module MTimeCheck

    Private Const REG_PATH As String = "Software\CKIT\BTKIT0010100SWCK2010"
    Private Const KEY_DATE_LASTCHECK As String = "01"
    Private Const KEY_USER As String = "02"
    Private Const KEY_RUNTIMEDATE As String = "03"

    'License プロダクトID
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"
    'SplashのShow
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean
    '定価電子ロックチェック
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean
    '試用ライセンスのセットアップ
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean


    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean
        Dim key As RegistryKey
        Dim lastCheckDate, sUser, sLastRuntimeDate As String
        Dim dLastCheckDate As DateTime
        Dim timeSpan As TimeSpan

        Try
            ' Opened writable because every branch below writes values; a missing key means a
            ' first run, so it is created and seeded.
            key = Registry.CurrentUser.OpenSubKey(REG_PATH, True)
            If key Is Nothing Then
                key = Registry.CurrentUser.CreateSubKey(REG_PATH)
                '初回登録
                key.SetValue(KEY_DATE_LASTCHECK, Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                key.SetValue(KEY_USER, "Collection Kit")
                key.SetValue(KEY_RUNTIMEDATE, Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

                ' On a first run the last dialog time falls back to the fixed default date, so the
                ' count-down is always shown.
                sLastRuntimeDate = DefautDate
            Else
                lastCheckDate = key.GetValue(KEY_DATE_LASTCHECK, DefautDate)
                sUser = key.GetValue(KEY_USER, "Colection Kit")
                sLastRuntimeDate = key.GetValue(KEY_RUNTIMEDATE, DefautDate)

                dLastCheckDate = CDate(lastCheckDate)
                ' The current time is formatted and parsed again, which drops fractional seconds
                ' before subtracting the last check time.
                timeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dLastCheckDate
                ' Example: a failed check at 10:00:00 followed by a boot call at 10:00:20 gives 20
                ' seconds, so False is returned at once.
                If isBootSequence AndAlso sUser = "Colection Kit" AndAlso _
                   timeSpan.TotalSeconds >= 0 And timeSpan.TotalSeconds <= 30 Then
                    Return False
                End If
            End If

            'Enviromentの初期化を行います
            'To initialize the enviroment
            If sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30") = False Then
                ' Records the failure marker so a quick restart is refused by the check above.
                key.SetValue(KEY_USER, "Colection Kit")
                Return False
            End If
            'ライセンスチェックを行います
            'To check the license
            If swRegularLicenseCheck2(PROGRAM_ID) = False Then
                key.SetValue(KEY_USER, "Colection Kit")
                Return False
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            ' The success marker clears any earlier failure before the dialog decision.
            key.SetValue(KEY_USER, "Collection Kit")
            If NeedShowCountDown(sLastRuntimeDate) = False Then
                Return True
            End If

            ' The dialog time is stamped only when the dialog will be shown.
            key.SetValue(KEY_RUNTIMEDATE, Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            Return sShowCountDownDialog(PROGRAM_ID, "0")
        Catch ex As Exception

            ' Any exception is also recorded as a failure, on a freshly opened key because the
            ' earlier one may be Nothing.
            Dim keyUser As RegistryKey
            keyUser = Registry.CurrentUser.OpenSubKey(REG_PATH, True)
            If Not keyUser Is Nothing Then
                keyUser.SetValue(KEY_USER, "Colection Kit")
            End If

            Return False
        Finally
            ' Runs on every exit, early returns included, so the 30-second window always counts
            ' from the latest check.
            Dim keyTime As RegistryKey
            keyTime = Registry.CurrentUser.OpenSubKey(REG_PATH, True)
            If Not keyTime Is Nothing Then
                keyTime.SetValue(KEY_DATE_LASTCHECK, Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
    End Function

    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean
        ' Measured from midnight of the last dialog day, so a dialog at 23:00 and a run at 09:00
        ' the next day gives 1 day and returns True.
        Dim timeSpan As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date
        Return timeSpan.Days > 0
    End Function
End Module
