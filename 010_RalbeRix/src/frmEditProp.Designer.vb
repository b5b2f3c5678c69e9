Partial Class frmEditProp
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdMoveR_d As System.Windows.Forms.Button
	Public WithEvents cmdMoveL_d As System.Windows.Forms.Button
	Public WithEvents _lstSelect_d_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents lstSelect_d As System.Windows.Forms.ListView
	Public WithEvents txtDefaultValue As System.Windows.Forms.TextBox
	Public WithEvents _lstDefault_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents lstDefault As System.Windows.Forms.ListView
	Public WithEvents cmbProp As System.Windows.Forms.ComboBox
	Public WithEvents lblSelect_d As System.Windows.Forms.Label
	Public WithEvents lblNew_d As System.Windows.Forms.Label
	Public WithEvents lblDefault_d As System.Windows.Forms.Label
	Public WithEvents lblProp_d As System.Windows.Forms.Label
	Public WithEvents _tabProp_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents tabProp As System.Windows.Forms.TabControl
End Class
