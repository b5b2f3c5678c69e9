' Lets the user choose a configuration and apply it to the components checked in
' MdlCADTOOL.F_CBlist. Combo_set fills Cb_Config with the configuration names of the first checked
' component it can select. Command1_Click then gives every checked component the chosen name,
' marks in red each row whose component kept another configuration, rebuilds the active document
' and sets MdlCADTOOL.DialogResult1 to True. Both methods build each component's selection path
' from the list rows, using the shared LevelPart array to hold the enclosing assembly name for
' each level.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Class FConfig
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Closes without setting MdlCADTOOL.DialogResult1, unlike Command1_Click.
    ''' </summary>
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Me.Close()
    End Sub
	
	Public Sub Combo_set()

        Dim Modelnm As String
        Dim bRet As Boolean
        Dim stcfg1 As Long
        Dim stcfg2 As Long
        Dim l1 As Integer
        Dim l2 As Integer
        Dim LevelNo As String
        Dim LevelPt As String
        Dim i As Integer
        Dim l As Short
        Dim MyModel As ModelDoc2
        Dim SelMgr As SolidWorks.Interop.sldworks.SelectionMgr

        Dim ConfigCount As Double
        Dim itmX As Object

        MyModel = swApplication.ActiveDoc
        SelMgr = MyModel.SelectionManager

        ' Rows are read in list order, so each assembly row must come before its children;
        ' otherwise LevelPart holds a stale or missing parent name when the path is built.
        For i = 0 To MdlCADTOOL.F_CBlist.ListView1.Items.Count - 1
            '載せて行く
            l1 = Int(MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(1).Text)
            If UCase(Strings.Right(MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).Text, 7)) = ".SLDASM" Then

                ' 名前取得
                LevelNo = MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text
                ' LevelPart(n) keeps the name of the latest assembly seen at level n, which
                ' becomes the parent for rows at level n+1.
                LevelPart(l1) = LevelNo
            End If

            If MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).Checked Then
                'U-Code 追加
                If l1 = 1 Then
                    Modelnm = MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text & "" & "@" & (LevelPart(0))
                Else
                    Modelnm = ""
                    LevelPt = LevelPart(0)

                    ' Suppose LevelPart(0)="Top", LevelPart(1)="SubA-1" and LevelPart(2)="SubB-2",
                    ' and a level-3 row is named "Part-1". The path is then
                    ' SubA-1@Top/SubB-2@SubA/Part-1@SubB. Cutting the text from the last hyphen
                    ' turns an instance name into the name of its parent assembly.
                    For l = 1 To l1 - 1
                        Modelnm = Modelnm & LevelPart(l) & "" & "@" & LevelPt & "/"

                        l2 = InStrRev((LevelPart(l)), "-")
                        If l2 > 0 Then
                            LevelPt = Strings.Left(LevelPart(l), l2 - 1)
                        End If

                    Next
                    Modelnm = Modelnm & MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text & "" & "@" & LevelPt

                End If

                bRet = MyModel.Extension.SelectByID2(Modelnm, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
                Dim Component As Component2 = SelMgr.GetSelectedObject6(1, 0)
                ' If the path selects nothing, the next checked row is tried.
                If Component Is Nothing Then Continue For
                stcfg1 = Component.GetSuppression()
                ' The component is made fully resolved so its model document and configuration
                ' names can be read, and the state saved in stcfg1 is restored afterwards.
                stcfg2 = Component.SetSuppression2(swComponentSuppressionState_e.swComponentFullyResolved)

                'get model name to open
                MyModel = Component.GetModelDoc

                ' Get configuration names.
                ConfigCount = MyModel.GetConfigurationCount
                itmX = MyModel.GetConfigurationNames

                ' GetConfigurationNames returns a zero-based array, hence the l - 1 index.
                For l = 1 To ConfigCount
                    Me.Cb_Config.Items.Add(itmX(l - 1))
                Next
                stcfg2 = Component.SetSuppression2(stcfg1)
                MyModel = Nothing

                ' Only the first checked row that yields a component fills the list.
                Exit For
            End If
        Next

	End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        'U-Code 追加

        Dim i As Integer
        Dim l As Integer
        Dim l1 As Integer
        Dim l2 As Integer
        Dim LevelNo As String
        Dim LevelPt As String
        Dim waitflag As Boolean
        Dim bRet As Boolean

        Dim X As Object

        ' Nothing changes when no configuration name is chosen or typed.
        If Trim(Cb_Config.Text) = "" Then
            Exit Sub
        End If

        Dim MyModel3 As SolidWorks.Interop.sldworks.ModelDoc2
        Dim SelMgr3 As SolidWorks.Interop.sldworks.SelectionMgr
        Dim Modeln As String

        MyModel3 = swApplication.ActiveDoc
        SelMgr3 = MyModel3.SelectionManager

        waitflag = False
        For i = 0 To MdlCADTOOL.F_CBlist.ListView1.Items.Count - 1
            '載せて行く
            l1 = Int(MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(1).Text)
            If UCase(Strings.Right(MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).Text, 7)) = ".SLDASM" Then

                ' 名前取得
                LevelNo = MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text
                LevelPart(l1) = LevelNo
            End If


            If MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).Checked Then
                'U-Code 追加
                If l1 = 1 Then
                    Modeln = MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text & "" & "@" & LevelPart(0)

                Else
                    Modeln = ""
                    LevelPt = LevelPart(0)

                    For l = 1 To l1 - 1
                        Modeln = Modeln & LevelPart(l) & "" & "@" & LevelPt & "/"

                        l2 = InStrRev((LevelPart(l)), "-")
                        If l2 > 0 Then
                            LevelPt = Strings.Left(LevelPart(l), l2 - 1)
                        End If

                    Next
                    Modeln = Modeln & MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(6).Text() & "" & "@" & LevelPt

                End If
                bRet = MyModel3.Extension.SelectByID2(Modeln, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
                Dim Component As Component2 = SelMgr3.GetSelectedObject6(1, 0)
                If Component Is Nothing Then Continue For

                ' The value read back after the assignment decides success. If the component still
                ' reports another configuration, that value is shown in red and the message below
                ' appears.
                Component.ReferencedConfiguration = Cb_Config.Text
                MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(5).Text = Component.ReferencedConfiguration
                If MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).SubItems(5).Text <> Cb_Config.Text Then
                    waitflag = True
                    MdlCADTOOL.F_CBlist.ListView1.Items.Item(i).ForeColor = Color.Red
                End If
            End If
        Next
        MyModel3.EditRebuild3()

        If waitflag Then
            X = MsgBox("指定されたコンフィギュレーションに変更できなかった構成部品を赤文字で表示しました。", MsgBoxStyle.OkOnly, "構成編集ツール")
        End If

        MdlCADTOOL.DialogResult1 = True
        Me.Close()
	End Sub

End Class
