' Shows a dialog for choosing which tool's PDF manual to open. When the form is shown, it checks
' which add-in DLLs exist and reads extra entries from the current user's registry. It then lays
' out the matching radio buttons in columns and hides the rest. The Open button finds the first
' checked entry and rebuilds that entry's folder, either from the application path or from the
' registry value. It then asks the shell to open the PDF named after the button text. ArraySet
' must fill cbarray before either handler reads it.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports System.Runtime.InteropServices
Public Class F_Manual
    ''' <summary>
    ''' Late-bound slots 0..44 hold RadioButton1..45 in order. Slots 0–14 are the fixed add-in
    ''' entries and 15–44 are the registry entries.
    ''' </summary>
    Dim cbarray(44) As Object

    ''' <summary>
    ''' ANSI ShellExecuteA with strings marshalled as LPStr. Button1_Click treats a return value of
    ''' 32 or less as failure, as the Windows API defines.
    ''' </summary>
    Private Declare Function ShellExecute Lib "Shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal ipverb As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpfile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpparameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nshowcmd As Integer) As Integer
    Private Const SW_SHOWNORMAL As Short = 1

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()
    End Sub


    ''' <summary>
    ''' Errors are skipped by On Error Resume Next, such as a missing registry key, and the next
    ''' statement runs.
    ''' </summary>
    Private Sub F_Manual_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        On Error Resume Next

        Dim s As String
        Dim tpath As Object
        Dim ipath As String
        Dim i As Integer
        Dim sKey As String
        Dim kRegistry As RegistryKey
        Dim getPath As String
        Dim getenable As Boolean
        Dim tHight As Integer
        Dim tLeft As Integer
        Dim pLeng As Integer

        ' Must run first, since every later cbarray access depends on it.
        Call ArraySet()

        Dim p As Integer

        ' Drops the last two folders of the application directory, e.g. C:\Root\Tool\bin becomes
        ' C:\Root. Each add-in is then looked for at Root\Name\addins\Name.dll.
        ipath = Replace(My.Application.Info.DirectoryPath, "/", "\")
        p = InStrRev(ipath, "\")
        ipath = Microsoft.VisualBasic.Left(ipath, p - 1)
        p = InStrRev(ipath, "\")
        ipath = Microsoft.VisualBasic.Left(ipath, p - 1)

        ' tHight is the current column's Left (x), tLeft is the next row's Top (y), and pLeng is
        ' the column width added on each wrap.
        tHight = 30
        tLeft = 21
        pLeng = 260

        ' The first ten fixed entries only set Top and stay in the first column. A missing DLL
        ' hides the button and closes its gap, because tLeft advances only for present ones.
        If Dir(ipath & "\EvmeTec\addins\EvmeTec.dll") = "" Then
            RadioButton1.Enabled = False
            RadioButton1.Visible = False
        Else
            RadioButton1.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\GalvaRa\addins\GalvaRa.dll") = "" Then
            RadioButton2.Enabled = False
            RadioButton2.Visible = False
        Else
            RadioButton2.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\RalbeRix\addins\RalbeRix.dll") = "" Then
            RadioButton3.Enabled = False
            RadioButton3.Visible = False
        Else
            RadioButton3.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\Pririmex_SWProperty\addins\Pririmex_SWProperty.dll") = "" Then
            RadioButton4.Enabled = False
            RadioButton4.Visible = False
        Else
            RadioButton4.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\EvriTix\addins\EvriTix.dll") = "" Then
            RadioButton5.Enabled = False
            RadioButton5.Visible = False
        Else
            RadioButton5.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\BrivoRio\addins\BrivoRio.dll") = "" Then
            RadioButton6.Enabled = False
            RadioButton6.Visible = False
        Else
            RadioButton6.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\Pririmex_SWASaiban\addins\Pririmex_SWASaiban.dll") = "" Then
            RadioButton7.Enabled = False
            RadioButton7.Visible = False
        Else
            RadioButton7.Top = tLeft
            tLeft = tLeft + 38
        End If


        If Dir(ipath & "\DraviNo\addins\DraviNo.dll") = "" Then
            RadioButton8.Enabled = False
            RadioButton8.Visible = False
        Else
            RadioButton8.Top = tLeft
            tLeft = tLeft + 38
        End If


        If Dir(ipath & "\DorvaTra\addins\DorvaTra.dll") = "" Then
            RadioButton9.Enabled = False
            RadioButton9.Visible = False
        Else
            RadioButton9.Top = tLeft
            tLeft = tLeft + 38
        End If


        If Dir(ipath & "\VeldeTra\addins\VeldeTra.dll") = "" Then
            RadioButton10.Enabled = False
            RadioButton10.Visible = False
        Else
            RadioButton10.Top = tLeft
            tLeft = tLeft + 38
        End If


        If Dir(ipath & "\DalleRex\addins\DalleRex.dll") = "" Then
            RadioButton11.Enabled = False
            RadioButton11.Visible = False
        Else
            ' Wrap check for the later entries. With all ten earlier entries present, tLeft is
            ' 21+10*38=401, so this one starts a new column at x=290, y=21.
            If tLeft > 380 Then
                tLeft = 21
                tHight = tHight + pLeng
            End If
            RadioButton11.Left = tHight
            RadioButton11.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\CydeBex\addins\CydeBex.dll") = "" Then
            RadioButton12.Enabled = False
            RadioButton12.Visible = False
        Else
            If tLeft > 380 Then
                tLeft = 21
                tHight = tHight + pLeng
            End If
            RadioButton12.Left = tHight
            RadioButton12.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\Pririmex_SWKousei\addins\Pririmex_SWKousei.dll") = "" Then
            RadioButton13.Enabled = False
            RadioButton13.Visible = False
        Else
            If tLeft > 380 Then
                tLeft = 21
                tHight = tHight + pLeng
            End If
            RadioButton13.Left = tHight
            RadioButton13.Top = tLeft
            tLeft = tLeft + 38
        End If

        If Dir(ipath & "\Pririmex_SWEBCS\addins\Pririmex_SWEBCS.dll") = "" Then
            RadioButton14.Enabled = False
            RadioButton14.Visible = False
        Else
            If tLeft > 380 Then
                tLeft = 21
                tHight = tHight + pLeng
            End If
            RadioButton14.Left = tHight
            RadioButton14.Top = tLeft
            tLeft = tLeft + 38
            If g_SWVer >= 21 Then
                RadioButton14.Enabled = False  'Ver2014専用　簡易コスト用 64bit版
            End If
        End If

        If Dir(ipath & "\GaldeNix\addins\GaldeNix.dll") = "" Then
            RadioButton15.Enabled = False
            RadioButton15.Visible = False
        Else
            If tLeft > 380 Then
                tLeft = 21
                tHight = tHight + pLeng
            End If

            RadioButton15.Left = tHight
            RadioButton15.Top = tLeft
            tLeft = tLeft + 38
        End If

        '' 予備取得
        kRegistry = Registry.CurrentUser.OpenSubKey( _
           "Software\CKIT\BTKIT0010100SWCK2010", False)

        ' Steps back one row, because the loop below adds 38 before placing each entry.
        tLeft = tLeft - 38
        ' Base width for one extra column. Each wrap in the loop widens it by pLeng.
        Me.Width = 590
        ' Registry values "07".."36" map to slots i+8, i.e. 15..44. For example, value "07" drives
        ' RadioButton16.
        For i = 7 To 36

            sKey = Format(i, "00")
            getPath = kRegistry.GetValue(sKey, "")
            ' An empty or absent value hides that slot.
            If getPath = "" Then
                cbarray(i + 8).Visible = False
            Else
                ' A value is "label,path". The label becomes the button text; without a comma the
                ' whole value is the path and the label is empty.
                p = InStr(getPath, ",")
                If p > 0 Then
                    tpath = Split(getPath, ",")
                    getPath = tpath(1)
                    s = tpath(0)
                Else
                    s = ""
                End If

                ' The entry stays visible but disabled when the registered file does not exist.
                If Dir(getPath) = "" Then
                    getenable = False
                Else
                    getenable = True
                End If

                tLeft = tLeft + 38
                ' On a wrap, the form also grows by one column and moves 110 pixels left.
                If tLeft > 380 Then
                    tLeft = 21
                    tHight = tHight + pLeng
                    Me.Width = Me.Width + pLeng
                    Me.Left = Me.Left - 110
                End If
                cbarray(i + 8).Left = tHight
                cbarray(i + 8).Top = tLeft
                cbarray(i + 8).Text = s
                cbarray(i + 8).Visible = True
                cbarray(i + 8).Enabled = getenable
            End If
        Next i
        kRegistry.Close()


    End Sub
    Private Sub ArraySet()
        cbarray(0) = RadioButton1
        cbarray(1) = RadioButton2
        cbarray(2) = RadioButton3
        cbarray(3) = RadioButton4
        cbarray(4) = RadioButton5
        cbarray(5) = RadioButton6
        cbarray(6) = RadioButton7
        cbarray(7) = RadioButton8
        cbarray(8) = RadioButton9
        cbarray(9) = RadioButton10
        cbarray(10) = RadioButton11
        cbarray(11) = RadioButton12
        cbarray(12) = RadioButton13
        cbarray(13) = RadioButton14
        cbarray(14) = RadioButton15
        cbarray(15) = RadioButton16
        cbarray(16) = RadioButton17
        cbarray(17) = RadioButton18
        cbarray(18) = RadioButton19
        cbarray(19) = RadioButton20
        cbarray(20) = RadioButton21
        cbarray(21) = RadioButton22
        cbarray(22) = RadioButton23
        cbarray(23) = RadioButton24
        cbarray(24) = RadioButton25
        cbarray(25) = RadioButton26
        cbarray(26) = RadioButton27
        cbarray(27) = RadioButton28
        cbarray(28) = RadioButton29
        cbarray(29) = RadioButton30
        cbarray(30) = RadioButton31
        cbarray(31) = RadioButton32
        cbarray(32) = RadioButton33
        cbarray(33) = RadioButton34
        cbarray(34) = RadioButton35
        cbarray(35) = RadioButton36
        cbarray(36) = RadioButton37
        cbarray(37) = RadioButton38
        cbarray(38) = RadioButton39
        cbarray(39) = RadioButton40
        cbarray(40) = RadioButton41
        cbarray(41) = RadioButton42
        cbarray(42) = RadioButton43
        cbarray(43) = RadioButton44
        cbarray(44) = RadioButton45
    End Sub

    ''' <summary>
    ''' Opens the manual for the checked entry, found in a folder that depends on whether the entry
    ''' is fixed or comes from the registry.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim retval As Integer
        Dim getFName As String
        Dim getPath As String
        Dim s As Integer
        Dim i As Integer
        Dim p As Integer

        Dim sKey As String
        Dim kRegistry As RegistryKey

        ' -1 marks that nothing is checked.
        s = -1

        ' Takes the first checked button. Exit For leaves i equal to s, so the line below can use
        ' i.
        For i = 0 To 44
            If cbarray(i).Checked = True Then
                s = i
                Exit For
            End If
        Next i

        If s = -1 Then
            MsgBox("選択されていません。", MsgBoxStyle.Exclamation, "マニュアル表示")
            Exit Sub
        End If

        ' The PDF name is the button's text followed by a fixed suffix. Registry entries get their
        ' text from the label part of the value.
        getFName = cbarray(i).Text & "ツールマニュアル.pdf"

        ' Slots 15 and above came from the registry, so the key is s-8. For example, slot 15 reads
        ' value "07", the inverse of the i+8 mapping in F_Manual_Shown.
        If s >= 15 Then

            kRegistry = Registry.CurrentUser.OpenSubKey( _
               "Software\CKIT\BTKIT0010100SWCK2010", False)

            sKey = Format(s - 8, "00")
            getPath = kRegistry.GetValue(sKey, "")
            kRegistry.Close()
            p = InStr(getPath, ",")
            If p > 0 Then
                ' Keeps only the text after the first comma, dropping the label.
                getPath = Microsoft.VisualBasic.Right(getPath, Len(getPath) - p)
            End If

            ' Removes three trailing path parts, so the manual sits three levels above the
            ' registered file. For example, C:\A\B\addins\X.dll becomes C:\A.
            p = InStrRev(getPath, "\")
            getPath = Microsoft.VisualBasic.Left(getPath, p - 1)
            p = InStrRev(getPath, "\")
            getPath = Microsoft.VisualBasic.Left(getPath, p - 1)
            p = InStrRev(getPath, "\")
            getPath = Microsoft.VisualBasic.Left(getPath, p - 1)

        Else
            ' Fixed entries use the same two-levels-up folder that F_Manual_Shown searched for
            ' add-ins.
            getPath = Replace(My.Application.Info.DirectoryPath, "/", "\")
            p = InStrRev(getPath, "\")
            getPath = Microsoft.VisualBasic.Left(getPath, p - 1)
            p = InStrRev(getPath, "\")
            getPath = Microsoft.VisualBasic.Left(getPath, p - 1)

        End If
        getFName = getPath & "\" & getFName

        ' Opens the PDF with its associated application, using the application directory as the
        ' working folder.
        retval = ShellExecute(0, "open", getFName, vbNullString, My.Application.Info.DirectoryPath, SW_SHOWNORMAL)
        If retval <= 32 Then
            MsgBox("マニュアルを開けませんでした。" & vbCrLf & getFName, MsgBoxStyle.Exclamation, "マニュアル表示")
        End If

    End Sub


End Class
