' Stand-in di System.Windows.Forms.PrintPreviewDialog, compilato nel programma (VB preferisce
' questa classe a quella di System.Windows.Forms). In Mono il pulsante di stampa dell'anteprima
' non stampa nulla; qui l'anteprima mostra il documento e "Stampa" lo manda alla sua stampante.
Namespace Global.System.Windows.Forms
    Public Class PrintPreviewDialog
        Inherits Form

        Private ReadOnly Anteprima As New PrintPreviewControl With {.Dock = DockStyle.Fill}
        Private WithEvents Stampa As New Button With {.Text = "Stampa", .Dock = DockStyle.Top, .Name = "Stampa"}

        Public Sub New()
            Controls.Add(Anteprima)
            Controls.Add(Stampa)
            Text = "Anteprima di stampa"
        End Sub

        Public Property Document As Global.System.Drawing.Printing.PrintDocument
            Get
                Return Anteprima.Document
            End Get
            Set(value As Global.System.Drawing.Printing.PrintDocument)
                Anteprima.Document = value
            End Set
        End Property

        Private Sub Stampa_Click(sender As Object, e As EventArgs) Handles Stampa.Click
            ' L'anteprima lascia nel documento il suo PrintController: si stampa con quello standard.
            Document.PrintController = New Global.System.Drawing.Printing.StandardPrintController()
            Document.Print()
            Close()
        End Sub
    End Class
End Namespace
