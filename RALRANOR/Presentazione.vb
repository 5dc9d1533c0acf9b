''' <summary>
''' Schermata di avvio: Load la mostra mentre prepara il programma, Shown la chiude.
''' </summary>
Public Class Presentazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The window is built entirely in code: one label fills a borderless 480×200 client area and
    ''' shows two centred lines in bold 20-point type.
    ''' </summary>
    Public Sub New()
        Dim Nome As New System.Windows.Forms.Label
        Nome.Dock = System.Windows.Forms.DockStyle.Fill
        Nome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Nome.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold)
        Nome.Text = "RALRANOR" & vbCrLf & "Sistema Tessera Sanitaria"
        Me.Controls.Add(Nome)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ClientSize = New System.Drawing.Size(480, 200)
        ' The window is kept off the taskbar.
        Me.ShowInTaskbar = False
        Me.Name = "Presentazione"
    End Sub
End Class
