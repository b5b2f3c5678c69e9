' Stand-ins for three forms that this part names but does not contain: the plainest forms that let the code compile.
' Frm_Unit is only constructed (a field of the main window); Frm_バージョン and frmLogin2 open from menus that are
' hidden (m3, m4), so no job reaches them.

Friend Class Frm_Unit
    Inherits System.Windows.Forms.Form
End Class

Friend Class Frm_バージョン
    Inherits System.Windows.Forms.Form
End Class

Friend Class frmLogin2
    Inherits System.Windows.Forms.Form
End Class
