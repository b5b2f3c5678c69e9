Imports Microsoft.Win32


''' <summary>
''' Startup license gate. LicCheck keeps its state in three values under one current-user registry
''' key and calls the native library in a fixed order: initialize, then check, then, only if due,
''' show the countdown dialog.
''' </summary>
Module MTimeCheck
    ''' <summary>
    ''' This program ID is passed to every native call and also forms the last part of the registry
    ''' key path, so the two must change together.
    ''' </summary>
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"

    'ライセンスエンジン有効確認
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean

    'ライセンス確認
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean

    '初期化処理
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    ''' <summary>
    ''' Fixed past fallback used when value 01 or 03 is missing, and as the last start time for a
    ''' newly created key. Because it falls on an earlier day, NeedShowCountDown returns True for
    ''' it.
    ''' </summary>
    Public ReadOnly DefautDate As Date = CDate("2010/03/01")

    ''' <summary>
    ''' Returns True only when both native checks pass and either no countdown is due or the dialog
    ''' returns True.
    ''' </summary>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean

        Try

            '/***************************************************************************
            '■【System Officeの処理】
            'Registry.CurrentUserから、該当の値
            '01::前回のチェック日時
            '02::登録されたライセンス情報
            '03::前回の起動日時

            Dim objReg As RegistryKey
            Dim lastActiveTimeStr As String

            '/**************************************************
            ' * Registry.CurrentUserから、下記の値を取得する。
            '**************************************************/
            objReg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            ' First run: creates the key, stores the success marker and the current time, and
            ' skips the 30-second test.
            If objReg Is Nothing Then
                objReg = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                objReg.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                objReg.SetValue("02", "Collection Kit")
                objReg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                lastActiveTimeStr = DefautDate
            Else
                '/**************************************************
                ' * 前回のチェック日時を取得
                '**************************************************/
                Dim lastCheckTimeStr As String = objReg.GetValue("01", DefautDate)

                '/**************************************************
                ' * 前回のライセンスチェック結果
                '**************************************************/
                Dim Key02 As String = objReg.GetValue("02", "Colection Kit")

                '/**************************************************
                ' * 前回の起動の日時取得
                '**************************************************/
                lastActiveTimeStr = objReg.GetValue("03", DefautDate)

                '/**************************************************
                '*  チェック（前回NGから30秒以内ならチェックを行わず終了）
                ' /**************************************************/
                Dim lastCheckTime As Date
                lastCheckTime = CDate(lastCheckTimeStr)

                Dim now As Date
                ' Going through the formatted string drops fractional seconds, so now has the same
                ' precision as the stored time.
                now = Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")
                Dim timediff As System.TimeSpan = now - lastCheckTime

                ' At boot, if the last check failed and ran 0 to 30 seconds ago, this returns
                ' False without calling the library. The Finally block still rewrites 01, so every
                ' start inside the window restarts it. For example, a start 10 s after a failure
                ' is refused, and so is another 25 s after that.
                If isBootSequence = True AndAlso Key02 = "Colection Kit" AndAlso timediff.TotalSeconds >= 0 And timediff.TotalSeconds <= 30 Then
                    Return False
                End If
            End If

            '/**************************************************
            '* ライセンス有効確認
            '**************************************************/
            Dim retb2 As Boolean
            ' Must succeed before swRegularLicenseCheck2 is called. On failure, 02 gets the
            ' failure marker so the next boot can take the short path.
            retb2 = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")

            If retb2 = False Then
                '/***********************************************
                'System Office関連レジストリへの書き込み
                '************************************************/
                objReg.SetValue("02", "Colection Kit")
                Return False
            End If

            Dim retb As Boolean

            '/**********************************************
            '* ライセンス確認
            '*********************************************/
            retb = swRegularLicenseCheck2(PROGRAM_ID)

            If retb = False Then
                '/***********************************************
                'System Office関連レジストリへの書き込み
                '************************************************/
                objReg.SetValue("02", "Colection Kit")
                Return False
            Else
                ' CreateDirectory does nothing if the folder already exists.
                My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            End If

            '/********************************************
            'その上でCollection Kit　であればOK
            '********************************************/
            objReg.SetValue("02", "Collection Kit")

            ' Value 03 is updated here only just before the dialog is shown, so the countdown
            ' appears at most once per calendar day.
            If NeedShowCountDown(CDate(lastActiveTimeStr)) = False Then
                Return True
            End If


            '/********************************************
            '起動トライアルタイマー
            '********************************************/
            '体験の起動日時更新
            objReg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

            Return sShowCountDownDialog(PROGRAM_ID, "0")

        Catch ex As Exception
            '/***********************************************
            'System Office関連レジストリへの書き込み
            '************************************************/
            Dim objReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If objReg Is Nothing = False Then
                objReg.SetValue("02", "Colection Kit")
            End If

            Return False
        Finally
            ' Runs on every exit path, including the early returns, so 01 always records the
            ' latest check.
            Dim objReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If objReg Is Nothing = False Then
                objReg.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
    End Function

    Private Function NeedShowCountDown(ByVal lastCheckdate As Date) As Boolean

        ' Measures from midnight of the last start's day. If the last start was at 23:50 and now
        ' is 00:10 the next day, the gap is 24 h 10 min, so Days is 1 and the result is True. Any
        ' time on the same day gives Days 0 and False.
        If (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
