''' <summary>
''' Preview of what the print menu prints: frmConsolePremium.PrintDocument1, whose pages
''' pdoc_PrintPage draws from DataArea.PrintData.
''' </summary>
Public Class PreView
    Inherits System.Windows.Forms.PrintPreviewDialog

    ' Mono's preview leaves a print controller of its own on the document, so the one that the
    ' print menu prints through is put back when the preview closes.
    Private PrintController As System.Drawing.Printing.PrintController

    Private Sub PreView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Document = frmConsolePremium.PrintDocument1
        PrintController = Me.Document.PrintController
    End Sub

    Private Sub PreView_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Document.PrintController = PrintController
    End Sub

End Class
