''' <summary>
''' Puts the first date of the user's pick into the shared G_DAY and closes.
''' </summary>
Public Class frmCalendar

    Private Sub MonthCalendar1_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        G_DAY = MonthCalendar1.SelectionStart
        Me.Close()
    End Sub
End Class
