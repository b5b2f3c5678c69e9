Imports Microsoft.VisualBasic, System.Object, System.Runtime.InteropServices
''' <summary>
''' LicCheck keeps three values in a per-user registry key (01 last check time, 02 status marker, 03
''' countdown stamp) and calls the btm64si.dll checks.
''' </summary>
Friend Module MTimeCheck
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010"
    ''' <summary>
    ''' Used when a registry value is absent; because it is an old date, NeedShowCountDown returns
    ''' True for it.
    ''' </summary>
    Public ReadOnly DefautDate As Date = "2010/03/01"

    '// 標準関数群
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" (ByVal szProgramID As String, ByVal sMode As String) As Boolean

    '// 試用版ライセンス関数
    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" (ByVal szProgramID As String) As Boolean

    '// 環境初期化関数
    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, ByVal szUseDay As String) As Boolean

    ''' <summary>標準
    ''' BiToクラウドライセンスチェック
    ''' </summary>
    Public Function LicCheck(ByVal isBootSequence As Boolean) As Boolean
        Try

            '2019/03/15 ライセンスチェック（カウントダウンダイアログ復活）

            Dim StringLastCheckTime As String
            Dim Kind As String
            Dim StringBootTime As String

            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(
              "Software\CKIT\BTKIT0010100SWCK2010", True)

            Dim dateLastCheck As System.DateTime

            If key Is Nothing Then

                key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
                  "Software\CKIT\BTKIT0010100SWCK2010")

                key.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                key.SetValue("02", "Collection Kit")
                key.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

                ' The countdown stamp 03 is seeded with now, but this fallback makes
                ' NeedShowCountDown return True, so the first run shows the dialog.
                StringBootTime = DefautDate

            Else
                StringLastCheckTime = key.GetValue("01", DefautDate)
                ' Two spellings act as markers: "Collection Kit" is written after both DLL checks
                ' pass, and "Colection Kit" on any failure. A missing value reads as the failure
                ' marker.
                Kind = key.GetValue("02", "Colection Kit")
                StringBootTime = key.GetValue("03", DefautDate)
                dateLastCheck = CType(StringLastCheckTime, DateTime)

                'time帯をまたいで起動する場合に正確にチェックできない
                Dim d As TimeSpan = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - dateLastCheck
                ' At boot, a failure recorded 0–30 s earlier returns False without calling the
                ' DLL. For example, a failure marker stamped 20 s ago gives False at once.
                If (isBootSequence AndAlso (Kind = "Colection Kit") AndAlso (d.TotalSeconds >= 0) And d.TotalSeconds <= 30) Then
                    Return False
                End If

            End If

            ' Each failing DLL step writes the failure marker before returning, so a quick
            ' relaunch takes the 30-second shortcut above.
            Dim retInit As Boolean = sEnviromentInitialize(PROGRAM_ID, "0", "SW2020/SW2021/SW2022", "30")
            If Not retInit Then
                key.SetValue("02", "Colection Kit")
                Return False
            End If

            retInit = swRegularLicenseCheck2(PROGRAM_ID)
            If Not retInit Then
                key.SetValue("02", "Colection Kit")
                Return False
            End If

            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")
            key.SetValue("02", "Collection Kit")


            If Not NeedShowCountDown(StringBootTime) Then
                Return True
            Else
                ' Restamping 03 limits the dialog to once per calendar day, and the dialog's own
                ' result becomes LicCheck's result.
                key.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                Return sShowCountDownDialog(PROGRAM_ID, "0")
            End If

        Catch

            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not key Is Nothing Then
                key.SetValue("02", "Colection Kit")
            End If
            ' Any exception, such as an unparsable stored date, writes the failure marker and
            ' yields False.
            LicCheck = False

        Finally
            ' Runs after early Returns as well, so 01 holds the time of the latest call, which the
            ' 30-second check reads back.
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Not key Is Nothing Then
                key.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If
        End Try
    End Function

    ''' <summary>標準
    '''   カウントダウンダイアログを表示するかどうか判定する
    ''' 　前回表示日との日数差が0より大きいかで判定
    ''' </summary>
    ''' <param name="lastCheckdate">最後に起動した時間</param>
    Private Function NeedShowCountDown(ByVal lastCheckdate As DateTime) As Boolean
        ' Counts whole days from midnight of the stamp's day. A 23:00 stamp checked at 00:30 the
        ' next day gives 24.5 h, so 1 day and True; 08:00 checked at 17:00 the same day gives 0
        ' and False.
        Dim dayDiff = (CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastCheckdate.Date).Days
        Return (dayDiff > 0)
    End Function

End Module
