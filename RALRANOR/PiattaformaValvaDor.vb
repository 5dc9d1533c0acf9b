''' <summary>
''' Finestra aperta come istanza predefinita da PictureBox121/122/123 (RALRANOR.ImportazioneItalRetailDcash.vb). Il codice
''' non mostra altro del suo contenuto.
''' </summary>
Public Class PiattaformaValvaDor
    Inherits System.Windows.Forms.Form

End Class
