' Decides whether the add-in may run by combining three native library calls with timestamps kept
' under a current-user registry key. Value "01" holds when the last check ended, "02" holds a
' status marker ("Collection Kit" after success, "Colection Kit" after failure), and "03" holds
' when the countdown dialog was last shown. LicCheck reads these values, then calls the
' environment check, then the license check. It calls the countdown dialog only when
' NeedShowCountDown reports that a new calendar day has begun. Every path, including exceptions,
' ends by rewriting "01".
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Module MTimeCheck

    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"

    'ショウメイ時間確認
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" ( _
         ByVal szProgramID As String, _
         ByVal sMode As String _
         ) As Boolean
    'ライセンス確認
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" ( _
         ByVal szProgramID As String _
         ) As Boolean
    '環境てチェック
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" ( _
         ByVal szProgramID As String, _
         ByVal szTrialOnly As String, _
         ByVal szTarget As String, _
         ByVal szUseDay As String _
         ) As Boolean

    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    ''' <summary>
    ''' isBootSequence enables the quick refusal below; calls passing False skip that refusal and go
    ''' on to the native checks.
    ''' </summary>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean

        Dim strConnectTime, strCustomTime As String
        Dim dteCustomTime, dteConnectTime As Date
        Dim timLastConnect As TimeSpan
        Dim flgInitialize As Boolean
        Dim flgLicCheck As Boolean
        Dim replkey As RegistryKey
        Dim replkey4 As RegistryKey

        Try

            '動作管理用のレジストリを捜索
            replkey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            ' A new key carries the success marker, so the quick refusal cannot trigger on a first
            ' run.
            If replkey Is Nothing Then
                replkey = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                replkey.SetValue("01", CStr(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                replkey.SetValue("02", "Collection Kit")
                replkey.SetValue("03", CStr(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
                strCustomTime = CStr(DefautDate)
            Else
                Dim strLastFinishTime, strLastResult As String
                strLastFinishTime = CStr(replkey.GetValue("01", DefautDate))
                strLastResult = CStr(replkey.GetValue("02", "Colection Kit"))
                strCustomTime = CStr(replkey.GetValue("03", DefautDate))

                '前回の結果を読み出し

                dteConnectTime = CDate(strLastFinishTime)
                timLastConnect = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dteConnectTime

                '起動時に前回の強制終了を検出した場合
                If isBootSequence AndAlso strLastResult = "Colection Kit" AndAlso timLastConnect.TotalSeconds >= 0 And timLastConnect.TotalSeconds <= 30 Then
                    Return (False)
                End If

            End If


            flgInitialize = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")

            '初期化ができなければ終了
            If flgInitialize = False Then
                ' Storing the failure marker lets a boot within the next 30 seconds be refused
                ' early.
                replkey.SetValue("02", "Colection Kit")
                Return (False)
            End If

            'ライセンス確認ができなければ終了
            flgLicCheck = swRegularLicenseCheck2(PROGRAM_ID)
            If flgLicCheck = False Then
                replkey.SetValue("02", "Colection Kit")
                Return (False)
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            replkey.SetValue("02", "Collection Kit")
            If NeedShowCountDown(CDate(strCustomTime)) = False Then Return (True)

            '時間確認
            replkey.SetValue("03", CStr(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
            Return (sShowCountDownDialog(PROGRAM_ID, "0"))
        Catch
            ' The key is reopened because the exception may occur before replkey is assigned.
            replkey4 = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If replkey4 IsNot Nothing Then replkey4.SetValue("02", "Colection Kit")
            Return (False)
        Finally
            '最終処理として現在時間を格納
            replkey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If replkey IsNot Nothing Then
                replkey.SetValue("01", CStr(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")))
            End If
        End Try
    End Function

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean
        ' Subtracts midnight of the last check day, so any later day counts: 08:00 on the next day
        ' gives 1 day 8 h, so Days is 1 and the result is True; 23:59 on the same day gives 0, so
        ' the result is False.
        Return (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days > 0
    End Function


End Module
