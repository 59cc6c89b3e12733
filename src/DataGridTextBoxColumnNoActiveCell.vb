''' <summary>A grid column whose cells are shown but never take the edit caret.</summary>
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits System.Windows.Forms.DataGridTextBoxColumn

    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
    End Sub
End Class
