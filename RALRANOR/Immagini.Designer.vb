<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Immagini
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Immagini))
        Me.PictureBoxInfermieri = New System.Windows.Forms.PictureBox()
        Me.PictureBoxOdontoiatri = New System.Windows.Forms.PictureBox()
        Me.PictureBoxOstetriche = New System.Windows.Forms.PictureBox()
        Me.PictureBoxParafarmacie = New System.Windows.Forms.PictureBox()
        Me.PictureBoxPsicologi = New System.Windows.Forms.PictureBox()
        Me.PictureBoxRadiologi = New System.Windows.Forms.PictureBox()
        Me.PictureBoxFOOP = New System.Windows.Forms.PictureBox()
        Me.PictureBoxVeterinari = New System.Windows.Forms.PictureBox()
        Me.PictureBoxIFCS = New System.Windows.Forms.PictureBox()
        Me.PictureBoxIFCSOttica = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMod1A = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMod2A = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMod1B = New System.Windows.Forms.PictureBox()
        Me.PictureBoxMod2B = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxInfermieri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOdontoiatri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxOstetriche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxParafarmacie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxPsicologi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRadiologi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxFOOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxVeterinari, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxIFCS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxIFCSOttica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMod1A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMod2A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMod1B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxMod2B, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxInfermieri
        '
        Me.PictureBoxInfermieri.Image = CType(resources.GetObject("PictureBoxInfermieri.Image"), System.Drawing.Image)
        Me.PictureBoxInfermieri.Location = New System.Drawing.Point(28, 32)
        Me.PictureBoxInfermieri.Name = "PictureBoxInfermieri"
        Me.PictureBoxInfermieri.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxInfermieri.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxInfermieri.TabIndex = 0
        Me.PictureBoxInfermieri.TabStop = False
        '
        'PictureBoxOdontoiatri
        '
        Me.PictureBoxOdontoiatri.Image = CType(resources.GetObject("PictureBoxOdontoiatri.Image"), System.Drawing.Image)
        Me.PictureBoxOdontoiatri.Location = New System.Drawing.Point(160, 32)
        Me.PictureBoxOdontoiatri.Name = "PictureBoxOdontoiatri"
        Me.PictureBoxOdontoiatri.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxOdontoiatri.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxOdontoiatri.TabIndex = 1
        Me.PictureBoxOdontoiatri.TabStop = False
        '
        'PictureBoxOstetriche
        '
        Me.PictureBoxOstetriche.Image = CType(resources.GetObject("PictureBoxOstetriche.Image"), System.Drawing.Image)
        Me.PictureBoxOstetriche.Location = New System.Drawing.Point(290, 32)
        Me.PictureBoxOstetriche.Name = "PictureBoxOstetriche"
        Me.PictureBoxOstetriche.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxOstetriche.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxOstetriche.TabIndex = 2
        Me.PictureBoxOstetriche.TabStop = False
        '
        'PictureBoxParafarmacie
        '
        Me.PictureBoxParafarmacie.Image = CType(resources.GetObject("PictureBoxParafarmacie.Image"), System.Drawing.Image)
        Me.PictureBoxParafarmacie.Location = New System.Drawing.Point(420, 32)
        Me.PictureBoxParafarmacie.Name = "PictureBoxParafarmacie"
        Me.PictureBoxParafarmacie.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxParafarmacie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxParafarmacie.TabIndex = 3
        Me.PictureBoxParafarmacie.TabStop = False
        '
        'PictureBoxPsicologi
        '
        Me.PictureBoxPsicologi.Image = CType(resources.GetObject("PictureBoxPsicologi.Image"), System.Drawing.Image)
        Me.PictureBoxPsicologi.Location = New System.Drawing.Point(551, 32)
        Me.PictureBoxPsicologi.Name = "PictureBoxPsicologi"
        Me.PictureBoxPsicologi.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxPsicologi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxPsicologi.TabIndex = 4
        Me.PictureBoxPsicologi.TabStop = False
        '
        'PictureBoxRadiologi
        '
        Me.PictureBoxRadiologi.Image = CType(resources.GetObject("PictureBoxRadiologi.Image"), System.Drawing.Image)
        Me.PictureBoxRadiologi.Location = New System.Drawing.Point(28, 178)
        Me.PictureBoxRadiologi.Name = "PictureBoxRadiologi"
        Me.PictureBoxRadiologi.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxRadiologi.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRadiologi.TabIndex = 5
        Me.PictureBoxRadiologi.TabStop = False
        '
        'PictureBoxFOOP
        '
        Me.PictureBoxFOOP.Image = CType(resources.GetObject("PictureBoxFOOP.Image"), System.Drawing.Image)
        Me.PictureBoxFOOP.Location = New System.Drawing.Point(160, 178)
        Me.PictureBoxFOOP.Name = "PictureBoxFOOP"
        Me.PictureBoxFOOP.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxFOOP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxFOOP.TabIndex = 6
        Me.PictureBoxFOOP.TabStop = False
        '
        'PictureBoxVeterinari
        '
        Me.PictureBoxVeterinari.Image = CType(resources.GetObject("PictureBoxVeterinari.Image"), System.Drawing.Image)
        Me.PictureBoxVeterinari.Location = New System.Drawing.Point(290, 178)
        Me.PictureBoxVeterinari.Name = "PictureBoxVeterinari"
        Me.PictureBoxVeterinari.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxVeterinari.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxVeterinari.TabIndex = 7
        Me.PictureBoxVeterinari.TabStop = False
        '
        'PictureBoxIFCS
        '
        Me.PictureBoxIFCS.Image = CType(resources.GetObject("PictureBoxIFCS.Image"), System.Drawing.Image)
        Me.PictureBoxIFCS.Location = New System.Drawing.Point(420, 178)
        Me.PictureBoxIFCS.Name = "PictureBoxIFCS"
        Me.PictureBoxIFCS.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxIFCS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxIFCS.TabIndex = 8
        Me.PictureBoxIFCS.TabStop = False
        '
        'PictureBoxIFCSOttica
        '
        Me.PictureBoxIFCSOttica.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxIFCSOttica.Image = CType(resources.GetObject("PictureBoxIFCSOttica.Image"), System.Drawing.Image)
        Me.PictureBoxIFCSOttica.Location = New System.Drawing.Point(551, 178)
        Me.PictureBoxIFCSOttica.Name = "PictureBoxIFCSOttica"
        Me.PictureBoxIFCSOttica.Size = New System.Drawing.Size(103, 116)
        Me.PictureBoxIFCSOttica.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxIFCSOttica.TabIndex = 606
        Me.PictureBoxIFCSOttica.TabStop = False
        '
        'PictureBoxMod1A
        '
        Me.PictureBoxMod1A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxMod1A.Image = CType(resources.GetObject("PictureBoxMod1A.Image"), System.Drawing.Image)
        Me.PictureBoxMod1A.Location = New System.Drawing.Point(28, 313)
        Me.PictureBoxMod1A.Name = "PictureBoxMod1A"
        Me.PictureBoxMod1A.Size = New System.Drawing.Size(103, 98)
        Me.PictureBoxMod1A.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxMod1A.TabIndex = 639
        Me.PictureBoxMod1A.TabStop = False
        '
        'PictureBoxMod2A
        '
        Me.PictureBoxMod2A.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxMod2A.Image = CType(resources.GetObject("PictureBoxMod2A.Image"), System.Drawing.Image)
        Me.PictureBoxMod2A.Location = New System.Drawing.Point(292, 313)
        Me.PictureBoxMod2A.Name = "PictureBoxMod2A"
        Me.PictureBoxMod2A.Size = New System.Drawing.Size(103, 98)
        Me.PictureBoxMod2A.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxMod2A.TabIndex = 638
        Me.PictureBoxMod2A.TabStop = False
        '
        'PictureBoxMod1B
        '
        Me.PictureBoxMod1B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxMod1B.Image = CType(resources.GetObject("PictureBoxMod1B.Image"), System.Drawing.Image)
        Me.PictureBoxMod1B.Location = New System.Drawing.Point(160, 313)
        Me.PictureBoxMod1B.Name = "PictureBoxMod1B"
        Me.PictureBoxMod1B.Size = New System.Drawing.Size(103, 98)
        Me.PictureBoxMod1B.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxMod1B.TabIndex = 641
        Me.PictureBoxMod1B.TabStop = False
        '
        'PictureBoxMod2B
        '
        Me.PictureBoxMod2B.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxMod2B.Image = CType(resources.GetObject("PictureBoxMod2B.Image"), System.Drawing.Image)
        Me.PictureBoxMod2B.Location = New System.Drawing.Point(420, 313)
        Me.PictureBoxMod2B.Name = "PictureBoxMod2B"
        Me.PictureBoxMod2B.Size = New System.Drawing.Size(103, 98)
        Me.PictureBoxMod2B.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxMod2B.TabIndex = 640
        Me.PictureBoxMod2B.TabStop = False
        '
        'Immagini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 560)
        Me.Controls.Add(Me.PictureBoxMod1B)
        Me.Controls.Add(Me.PictureBoxMod2B)
        Me.Controls.Add(Me.PictureBoxMod1A)
        Me.Controls.Add(Me.PictureBoxMod2A)
        Me.Controls.Add(Me.PictureBoxIFCSOttica)
        Me.Controls.Add(Me.PictureBoxIFCS)
        Me.Controls.Add(Me.PictureBoxVeterinari)
        Me.Controls.Add(Me.PictureBoxFOOP)
        Me.Controls.Add(Me.PictureBoxRadiologi)
        Me.Controls.Add(Me.PictureBoxPsicologi)
        Me.Controls.Add(Me.PictureBoxParafarmacie)
        Me.Controls.Add(Me.PictureBoxOstetriche)
        Me.Controls.Add(Me.PictureBoxOdontoiatri)
        Me.Controls.Add(Me.PictureBoxInfermieri)
        Me.Name = "Immagini"
        Me.Text = "Immagini"
        CType(Me.PictureBoxInfermieri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOdontoiatri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxOstetriche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxParafarmacie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxPsicologi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRadiologi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxFOOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxVeterinari, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIFCS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxIFCSOttica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMod1A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMod2A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMod1B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxMod2B, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBoxInfermieri As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxOdontoiatri As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxOstetriche As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxParafarmacie As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxPsicologi As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxRadiologi As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxFOOP As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxVeterinari As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxIFCS As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxIFCSOttica As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMod1A As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMod2A As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMod1B As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxMod2B As System.Windows.Forms.PictureBox
End Class
