''' <summary>
''' Preview of what the print menu prints: frmConsolePremium.PrintDocument1, whose pages
''' pdoc_PrintPage draws from DataArea.PrintData.
''' </summary>
Public Class PreView
    Inherits System.Windows.Forms.PrintPreviewDialog

    Private Sub PreView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Document = frmConsolePremium.PrintDocument1
    End Sub

End Class
