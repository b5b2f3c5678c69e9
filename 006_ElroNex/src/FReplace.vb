' Replaces the checked components of the active SolidWorks assembly with one chosen part or
' assembly file. Command3 fills the path box from a file dialog. Command1 walks the rows of the
' component list in MdlCADTOOL.F_CBlist, rebuilds each checked row's selection path from its level
' and name, and replaces it. Each row's path depends on the assembly rows above it, so rows must
' list every assembly before its children.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Friend Class FReplace
	Inherits System.Windows.Forms.Form
    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        Close()
    End Sub


	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		CommonDialog1Open.Filter = "部品 (*.sldprt)|*.sldprt|ｱｾﾝﾌﾞﾘ (*.sldasm)|*.sldasm"
		CommonDialog1Open.ShowDialog()
		Text_Replace.Text = CommonDialog1Open.FileName
	End Sub

	Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        Dim Swmodel As ModelDoc2
        Dim SwSubmodel As ModelDoc2
        Dim Swcomp As Component2
        Dim Swparent As Component2
		Dim swSelMgr As SelectionMgr
        Dim retval As Boolean

        Dim refconfig As String

        Dim A_PartNAME As String	'部品名+数字
        Dim NAME_M As String = ""	'アッシー名
        Dim Numpos As Integer
        Dim no As Integer
        Dim F_No As Integer			'For文の項目数
		Dim LCnt As Integer
		Dim Uninam As String
		Dim LvCnt As Integer

        Swmodel = CType(MdlCADTOOL.swApplication.ActiveDoc, ModelDoc2)
		swSelMgr = Swmodel.SelectionManager

		' A blank path ends the click before any selection or replacement is made.
		If Trim(Text_Replace.Text) = "" Then
			Exit Sub
		End If

		F_No = MdlCADTOOL.F_CBlist.ListView1.Items.Count

		'レベルの一覧表を作る
		For no = 0 To F_No - 1
			LvCnt = CInt(Int(MdlCADTOOL.F_CBlist.ListView1.Items(no).SubItems(1).Text))
			' Assembly rows store their column-6 name in LevelPart at their own level, so the
			' deeper rows after them can build their path.
			If UCase(Strings.Right(MdlCADTOOL.F_CBlist.ListView1.Items(no).Text, 7)) = ".SLDASM" Then
				Uninam = MdlCADTOOL.F_CBlist.ListView1.Items(no).SubItems(6).Text
				MdlCADTOOL.LevelPart(LvCnt) = Uninam

			End If

			If MdlCADTOOL.F_CBlist.ListView1.Items(no).Checked = True Then

				If LvCnt = 1 Then
					A_PartNAME = MdlCADTOOL.F_CBlist.ListView1.Items(no).SubItems(6).Text & "@" & MdlCADTOOL.LevelPart(0)
				Else
					A_PartNAME = ""
					NAME_M = MdlCADTOOL.LevelPart(0)
					' For example, level 3 with LevelPart(0..2) = "TOP", "SUB-1", "ASM-2" and a
					' row named "P-1" gives "SUB-1@TOP/ASM-2@SUB/P-1@ASM", because the text after
					' the last "-" is cut off to get each next owner name.
					For LCnt = 1 To LvCnt - 1
						A_PartNAME = A_PartNAME & MdlCADTOOL.LevelPart(LCnt) & "@" & NAME_M & "/"
						Numpos = InStrRev(MdlCADTOOL.LevelPart(LCnt), "-")
						If Numpos > 0 Then
							NAME_M = Strings.Left(MdlCADTOOL.LevelPart(LCnt), Numpos - 1)
						End If
					Next LCnt
					A_PartNAME = A_PartNAME & MdlCADTOOL.F_CBlist.ListView1.Items(no).SubItems(6).Text & "@" & NAME_M
				End If

				retval = Swmodel.Extension.SelectByID2(A_PartNAME, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)

				Swcomp = swSelMgr.GetSelectedObject6(1, 0)
				' Rows whose path selects nothing are skipped.
				If Swcomp Is Nothing Then Continue For
                refconfig = Swcomp.ReferencedConfiguration
                retval = Swcomp.Select2(False, 1)
				' Nested components are reselected by their short name in their parent's document,
				' and the replacement is made there.
				If LvCnt > 1 Then
					Swparent = Swcomp.GetParent()
					SwSubmodel = Swparent.GetModelDoc2()
                    A_PartNAME = MdlCADTOOL.F_CBlist.ListView1.Items(no).SubItems(6).Text & "@" & NAME_M
					retval = SwSubmodel.Extension.SelectByID2(A_PartNAME, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
					If retval = True Then
						retval = CType(SwSubmodel, AssemblyDoc).ReplaceComponents(Text_Replace.Text, refconfig, False, True)
					End If
				Else
					retval = Swmodel.Extension.SelectByID2(A_PartNAME, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
					If retval = True Then
						retval = CType(Swmodel, AssemblyDoc).ReplaceComponents(Text_Replace.Text, refconfig, False, True)
					End If
				End If
			End If
		Next no
        ' The model is rebuilt once, after all replacements.
        Swmodel.EditRebuild3()

		MdlCADTOOL.DialogResult1 = True
        Me.Close()
	End Sub

End Class
