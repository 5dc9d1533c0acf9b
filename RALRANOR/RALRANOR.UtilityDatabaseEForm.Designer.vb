Partial Class RALRANOR
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALRANOR))
        Label99.Text = "File Trovati"
        '
        'DataGridView5
        '
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.AllowUserToResizeColumns = False
        Me.DataGridView5.AllowUserToResizeRows = False
        Me.DataGridView5.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn34})
        Me.DataGridView5.Location = New System.Drawing.Point(112, 79)
        Me.DataGridView5.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.RowTemplate.Height = 24
        Me.DataGridView5.Size = New System.Drawing.Size(283, 216)
        Me.DataGridView5.TabIndex = 596
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn14.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn15.HeaderText = "File"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 59
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn16.HeaderText = "FilePath"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn34.HeaderText = ""
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        '
        'Button56
        '
        Me.Button56.Image = CType(resources.GetObject("Button56.Image"), System.Drawing.Image)
        Me.Button56.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button56.Location = New System.Drawing.Point(652, 17)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(124, 27)
        Me.Button56.TabIndex = 23
        Me.Button56.Text = "Sfoglia..."
        Me.Button56.UseVisualStyleBackColor = True
        '
        'PictureBox57
        '
        Me.PictureBox57.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox57.Image = CType(resources.GetObject("PictureBox57.Image"), System.Drawing.Image)
        Me.PictureBox57.Location = New System.Drawing.Point(18, 21)
        Me.PictureBox57.Name = "PictureBox57"
        Me.PictureBox57.Size = New System.Drawing.Size(75, 86)
        Me.PictureBox57.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox57.TabIndex = 22
        Me.PictureBox57.TabStop = False
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(112, 50)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.ReadOnly = True
        Me.TextBox77.Size = New System.Drawing.Size(664, 22)
        Me.TextBox77.TabIndex = 21
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(125, 30)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(468, 17)
        Me.Label98.TabIndex = 1
        Me.Label98.Text = "Unifica tutti i File dello stesso tipo, presenti in una cartella, in un unico fil" & _
            "e"
        '
        'Panel44
        '
        Me.Panel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel44.Controls.Add(Me.Panel52)
        Me.Panel44.Controls.Add(Me.Panel51)
        Me.Panel44.Controls.Add(Me.PictureBox79)
        Me.Panel44.Controls.Add(Me.Button62)
        Me.Panel44.Controls.Add(Me.Label104)
        Me.Panel44.Controls.Add(Me.PictureBox63)
        Me.Panel44.Controls.Add(Me.Label97)
        Me.Panel44.Controls.Add(Me.Button55)
        Me.Panel44.Controls.Add(Me.PictureBox56)
        Me.Panel44.Controls.Add(Me.TextBox76)
        Me.Panel44.Controls.Add(Me.Button54)
        Me.Panel44.Controls.Add(Me.Button53)
        Me.Panel44.Controls.Add(Me.Label96)
        Me.Panel44.Controls.Add(Me.PictureBox55)
        Me.Panel44.Controls.Add(Me.Label95)
        Me.Panel44.Location = New System.Drawing.Point(833, 15)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(706, 359)
        Me.Panel44.TabIndex = 81
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.RadioButton56)
        Me.Panel52.Controls.Add(Me.RadioButton55)
        Me.Panel52.Location = New System.Drawing.Point(279, 279)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(171, 36)
        Me.Panel52.TabIndex = 645
        '
        'RadioButton56
        '
        Me.RadioButton56.AutoSize = True
        Me.RadioButton56.Location = New System.Drawing.Point(85, 9)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton56.TabIndex = 2
        Me.RadioButton56.Text = "Mod 2"
        Me.RadioButton56.UseVisualStyleBackColor = True
        '
        'RadioButton55
        '
        Me.RadioButton55.AutoSize = True
        Me.RadioButton55.Checked = True
        Me.RadioButton55.Location = New System.Drawing.Point(11, 8)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton55.TabIndex = 1
        Me.RadioButton55.TabStop = True
        Me.RadioButton55.Text = "Mod 1"
        Me.RadioButton55.UseVisualStyleBackColor = True
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.RadioButton54)
        Me.Panel51.Controls.Add(Me.RadioButton53)
        Me.Panel51.Location = New System.Drawing.Point(53, 279)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(171, 36)
        Me.Panel51.TabIndex = 644
        '
        'RadioButton54
        '
        Me.RadioButton54.AutoSize = True
        Me.RadioButton54.Location = New System.Drawing.Point(86, 9)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton54.TabIndex = 1
        Me.RadioButton54.Text = "Mod 2"
        Me.RadioButton54.UseVisualStyleBackColor = True
        '
        'RadioButton53
        '
        Me.RadioButton53.AutoSize = True
        Me.RadioButton53.Checked = True
        Me.RadioButton53.Location = New System.Drawing.Point(12, 9)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.Size = New System.Drawing.Size(68, 21)
        Me.RadioButton53.TabIndex = 0
        Me.RadioButton53.TabStop = True
        Me.RadioButton53.Text = "Mod 1"
        Me.RadioButton53.UseVisualStyleBackColor = True
        '
        'PictureBox79
        '
        Me.PictureBox79.Image = CType(resources.GetObject("PictureBox79.Image"), System.Drawing.Image)
        Me.PictureBox79.Location = New System.Drawing.Point(169, 13)
        Me.PictureBox79.Name = "PictureBox79"
        Me.PictureBox79.Size = New System.Drawing.Size(73, 60)
        Me.PictureBox79.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox79.TabIndex = 643
        Me.PictureBox79.TabStop = False
        '
        'Button62
        '
        Me.Button62.Image = CType(resources.GetObject("Button62.Image"), System.Drawing.Image)
        Me.Button62.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button62.Location = New System.Drawing.Point(493, 315)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(171, 33)
        Me.Button62.TabIndex = 642
        Me.Button62.Text = "Vai al Portale TS"
        Me.Button62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(490, 96)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(184, 34)
        Me.Label104.TabIndex = 641
        Me.Label104.Text = "Accesso con Credenziali" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "al Portale Tessera Sanitaria" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox63
        '
        Me.PictureBox63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox63.Image = CType(resources.GetObject("PictureBox63.Image"), System.Drawing.Image)
        Me.PictureBox63.Location = New System.Drawing.Point(493, 134)
        Me.PictureBox63.Name = "PictureBox63"
        Me.PictureBox63.Size = New System.Drawing.Size(171, 175)
        Me.PictureBox63.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox63.TabIndex = 640
        Me.PictureBox63.TabStop = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(11, 96)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(252, 34)
        Me.Label97.TabIndex = 639
        Me.Label97.Text = "Modulo per il consenso o l'opposizione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "alla trasmis" & _
            "sione dei dati" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button55
        '
        Me.Button55.Image = CType(resources.GetObject("Button55.Image"), System.Drawing.Image)
        Me.Button55.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button55.Location = New System.Drawing.Point(53, 315)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(171, 33)
        Me.Button55.TabIndex = 638
        Me.Button55.Text = "Stampa..."
        Me.Button55.UseVisualStyleBackColor = True
        '
        'PictureBox56
        '
        Me.PictureBox56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox56.Image = CType(resources.GetObject("PictureBox56.Image"), System.Drawing.Image)
        Me.PictureBox56.Location = New System.Drawing.Point(53, 134)
        Me.PictureBox56.Name = "PictureBox56"
        Me.PictureBox56.Size = New System.Drawing.Size(171, 144)
        Me.PictureBox56.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox56.TabIndex = 637
        Me.PictureBox56.TabStop = False
        '
        'TextBox76
        '
        Me.TextBox76.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox76.Location = New System.Drawing.Point(15, 13)
        Me.TextBox76.MaxLength = 2
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(181, 22)
        Me.TextBox76.TabIndex = 636
        Me.TextBox76.Visible = False
        '
        'Button54
        '
        Me.Button54.Image = CType(resources.GetObject("Button54.Image"), System.Drawing.Image)
        Me.Button54.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button54.Location = New System.Drawing.Point(520, 8)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(168, 32)
        Me.Button54.TabIndex = 635
        Me.Button54.Text = "Opzioni di Stampa"
        Me.Button54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Image = CType(resources.GetObject("Button53.Image"), System.Drawing.Image)
        Me.Button53.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button53.Location = New System.Drawing.Point(279, 315)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(171, 33)
        Me.Button53.TabIndex = 634
        Me.Button53.Text = "Stampa..."
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(276, 96)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(181, 34)
        Me.Label96.TabIndex = 633
        Me.Label96.Text = "Informativa sull'opposizione" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "alla trasmissione dei da" & _
            "ti" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox55
        '
        Me.PictureBox55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox55.Image = CType(resources.GetObject("PictureBox55.Image"), System.Drawing.Image)
        Me.PictureBox55.Location = New System.Drawing.Point(279, 134)
        Me.PictureBox55.Name = "PictureBox55"
        Me.PictureBox55.Size = New System.Drawing.Size(171, 144)
        Me.PictureBox55.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox55.TabIndex = 632
        Me.PictureBox55.TabStop = False
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(248, 30)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(110, 25)
        Me.Label95.TabIndex = 631
        Me.Label95.Text = "Modulistica"
        '
        'Panel43
        '
        Me.Panel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel43.Controls.Add(Me.PictureBox118)
        Me.Panel43.Controls.Add(Me.CheckBox46)
        Me.Panel43.Controls.Add(Me.Label94)
        Me.Panel43.Controls.Add(Me.PictureBox54)
        Me.Panel43.Controls.Add(Me.CheckBox34)
        Me.Panel43.Location = New System.Drawing.Point(12, 731)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(575, 78)
        Me.Panel43.TabIndex = 1
        '
        'PictureBox118
        '
        Me.PictureBox118.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox118.Image = CType(resources.GetObject("PictureBox118.Image"), System.Drawing.Image)
        Me.PictureBox118.Location = New System.Drawing.Point(322, 10)
        Me.PictureBox118.Name = "PictureBox118"
        Me.PictureBox118.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox118.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox118.TabIndex = 633
        Me.PictureBox118.TabStop = False
        Me.PictureBox118.Visible = False
        '
        'CheckBox46
        '
        Me.CheckBox46.AutoSize = True
        Me.CheckBox46.Location = New System.Drawing.Point(350, 11)
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.Size = New System.Drawing.Size(187, 21)
        Me.CheckBox46.TabIndex = 632
        Me.CheckBox46.Text = "Rimuovi Inoltrato Multiplo"
        Me.CheckBox46.UseVisualStyleBackColor = True
        Me.CheckBox46.Visible = False
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.ForeColor = System.Drawing.Color.Red
        Me.Label94.Location = New System.Drawing.Point(51, 44)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(444, 17)
        Me.Label94.TabIndex = 631
        Me.Label94.Text = "Attenzione! Si consiglia di usare queste funzioni solo ad utenti esperti"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox54
        '
        Me.PictureBox54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox54.Image = CType(resources.GetObject("PictureBox54.Image"), System.Drawing.Image)
        Me.PictureBox54.Location = New System.Drawing.Point(31, 10)
        Me.PictureBox54.Name = "PictureBox54"
        Me.PictureBox54.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox54.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox54.TabIndex = 629
        Me.PictureBox54.TabStop = False
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Location = New System.Drawing.Point(59, 11)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(237, 21)
        Me.CheckBox34.TabIndex = 0
        Me.CheckBox34.Text = "Visualizza Cancellazione Multipla"
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel34.Controls.Add(Me.Button73)
        Me.Panel34.Controls.Add(Me.ProgressBar4)
        Me.Panel34.Controls.Add(Me.Label91)
        Me.Panel34.Controls.Add(Me.TextBox69)
        Me.Panel34.Controls.Add(Me.Label90)
        Me.Panel34.Controls.Add(Me.Button46)
        Me.Panel34.Controls.Add(Me.Button44)
        Me.Panel34.Controls.Add(Me.Label88)
        Me.Panel34.Controls.Add(Me.Button43)
        Me.Panel34.Controls.Add(Me.Label81)
        Me.Panel34.Controls.Add(Me.ComboBox1)
        Me.Panel34.Controls.Add(Me.Label87)
        Me.Panel34.Controls.Add(Me.Button42)
        Me.Panel34.Controls.Add(Me.Label86)
        Me.Panel34.Controls.Add(Me.Label85)
        Me.Panel34.Controls.Add(Me.Label84)
        Me.Panel34.Controls.Add(Me.Label83)
        Me.Panel34.Controls.Add(Me.TextBox74)
        Me.Panel34.Controls.Add(Me.TextBox73)
        Me.Panel34.Controls.Add(Me.TextBox72)
        Me.Panel34.Controls.Add(Me.TextBox71)
        Me.Panel34.Controls.Add(Me.TextBox70)
        Me.Panel34.Controls.Add(Me.Label82)
        Me.Panel34.Controls.Add(Me.Label80)
        Me.Panel34.Controls.Add(Me.Button41)
        Me.Panel34.Controls.Add(Me.PictureBox24)
        Me.Panel34.Controls.Add(Me.TextBox68)
        Me.Panel34.Controls.Add(Me.Label79)
        Me.Panel34.Location = New System.Drawing.Point(12, 13)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(797, 361)
        Me.Panel34.TabIndex = 0
        '
        'Button73
        '
        Me.Button73.Image = CType(resources.GetObject("Button73.Image"), System.Drawing.Image)
        Me.Button73.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button73.Location = New System.Drawing.Point(609, 248)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(167, 62)
        Me.Button73.TabIndex = 634
        Me.Button73.Text = "Ottieni file <xml>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Conforme" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Scontrini)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button73.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button73.UseVisualStyleBackColor = True
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(18, 317)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(758, 23)
        Me.ProgressBar4.TabIndex = 633
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(335, 291)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(122, 17)
        Me.Label91.TabIndex = 48
        Me.Label91.Text = "(Solo se scontrini)"
        '
        'TextBox69
        '
        Me.TextBox69.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox69.Location = New System.Drawing.Point(260, 288)
        Me.TextBox69.MaxLength = 3
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(69, 22)
        Me.TextBox69.TabIndex = 47
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(125, 291)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(129, 17)
        Me.Label90.TabIndex = 46
        Me.Label90.Text = "Dispositivo (3 cifre)"
        '
        'Button46
        '
        Me.Button46.Image = CType(resources.GetObject("Button46.Image"), System.Drawing.Image)
        Me.Button46.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button46.Location = New System.Drawing.Point(609, 108)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(167, 62)
        Me.Button46.TabIndex = 45
        Me.Button46.Text = "Ottieni file xls" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Conforme" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Scontrini)"
        Me.Button46.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(269, 97)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(75, 28)
        Me.Button44.TabIndex = 44
        Me.Button44.Text = "esempio"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(335, 263)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(251, 17)
        Me.Label88.TabIndex = 43
        Me.Label88.Text = "(lasciare vuoto se l'importo è già ivato)"
        '
        'Button43
        '
        Me.Button43.Image = CType(resources.GetObject("Button43.Image"), System.Drawing.Image)
        Me.Button43.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button43.Location = New System.Drawing.Point(609, 179)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(167, 62)
        Me.Button43.TabIndex = 38
        Me.Button43.Text = "Ottieni file <xml>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Conforme" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Fatture)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button43.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(277, 128)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(58, 17)
        Me.Label81.TabIndex = 42
        Me.Label81.Text = "(A - AZ)"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(401, 204)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(172, 24)
        Me.ComboBox1.TabIndex = 41
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(335, 207)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(60, 17)
        Me.Label87.TabIndex = 40
        Me.Label87.Text = "Formato"
        '
        'Button42
        '
        Me.Button42.Image = CType(resources.GetObject("Button42.Image"), System.Drawing.Image)
        Me.Button42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button42.Location = New System.Drawing.Point(426, 109)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(167, 62)
        Me.Button42.TabIndex = 38
        Me.Button42.Text = "Ottieni file xls" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Conforme" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Fatture)"
        Me.Button42.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(78, 263)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(196, 17)
        Me.Label86.TabIndex = 37
        Me.Label86.Text = "Lettera della Colonna Imposta"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(80, 235)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(194, 17)
        Me.Label85.TabIndex = 36
        Me.Label85.Text = "Lettera della Colonna Importo"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(21, 207)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(253, 17)
        Me.Label84.TabIndex = 35
        Me.Label84.Text = "Lettera della Colonna Data Documento"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(30, 179)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(244, 17)
        Me.Label83.TabIndex = 34
        Me.Label83.Text = "Lettera della Colonna Num Documeto"
        '
        'TextBox74
        '
        Me.TextBox74.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox74.Location = New System.Drawing.Point(280, 260)
        Me.TextBox74.MaxLength = 2
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(49, 22)
        Me.TextBox74.TabIndex = 33
        '
        'TextBox73
        '
        Me.TextBox73.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox73.Location = New System.Drawing.Point(280, 232)
        Me.TextBox73.MaxLength = 2
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(49, 22)
        Me.TextBox73.TabIndex = 29
        '
        'TextBox72
        '
        Me.TextBox72.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox72.Location = New System.Drawing.Point(280, 204)
        Me.TextBox72.MaxLength = 2
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(49, 22)
        Me.TextBox72.TabIndex = 28
        '
        'TextBox71
        '
        Me.TextBox71.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox71.Location = New System.Drawing.Point(280, 176)
        Me.TextBox71.MaxLength = 2
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(49, 22)
        Me.TextBox71.TabIndex = 27
        '
        'TextBox70
        '
        Me.TextBox70.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox70.Location = New System.Drawing.Point(280, 148)
        Me.TextBox70.MaxLength = 2
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(49, 22)
        Me.TextBox70.TabIndex = 26
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(36, 151)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(238, 17)
        Me.Label82.TabIndex = 24
        Me.Label82.Text = "Lettera della Colonna Codice Fiscale"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(109, 113)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(107, 17)
        Me.Label80.TabIndex = 21
        Me.Label80.Text = "Dati da indicare"
        '
        'Button41
        '
        Me.Button41.Image = CType(resources.GetObject("Button41.Image"), System.Drawing.Image)
        Me.Button41.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button41.Location = New System.Drawing.Point(652, 70)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(124, 27)
        Me.Button41.TabIndex = 20
        Me.Button41.Text = "Sfoglia..."
        Me.Button41.UseVisualStyleBackColor = True
        '
        'PictureBox24
        '
        Me.PictureBox24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox24.Image = CType(resources.GetObject("PictureBox24.Image"), System.Drawing.Image)
        Me.PictureBox24.Location = New System.Drawing.Point(18, 14)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(75, 86)
        Me.PictureBox24.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox24.TabIndex = 19
        Me.PictureBox24.TabStop = False
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(112, 43)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.ReadOnly = True
        Me.TextBox68.Size = New System.Drawing.Size(664, 22)
        Me.TextBox68.TabIndex = 4
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(109, 14)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(651, 17)
        Me.Label79.TabIndex = 0
        Me.Label79.Text = "Crea un file xls o xml conforme all'importazione in RALRANOR TORVALIO dal tuo file xls cont" & _
            "enente i documenti fiscli"
        '
        'TabPage15
        '
        Me.TabPage15.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage15.Controls.Add(Me.Panel29)
        Me.TabPage15.Controls.Add(Me.Panel28)
        Me.TabPage15.Location = New System.Drawing.Point(4, 25)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage15.TabIndex = 5
        Me.TabPage15.Text = "Gestione Database"
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel29.Controls.Add(Me.PictureBox73)
        Me.Panel29.Controls.Add(Me.Button36)
        Me.Panel29.Controls.Add(Me.Label73)
        Me.Panel29.Controls.Add(Me.TextBox62)
        Me.Panel29.Controls.Add(Me.PictureBox13)
        Me.Panel29.Controls.Add(Me.Button35)
        Me.Panel29.Location = New System.Drawing.Point(175, 223)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1194, 157)
        Me.Panel29.TabIndex = 1
        '
        'PictureBox73
        '
        Me.PictureBox73.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox73.Image = CType(resources.GetObject("PictureBox73.Image"), System.Drawing.Image)
        Me.PictureBox73.Location = New System.Drawing.Point(1128, 13)
        Me.PictureBox73.Name = "PictureBox73"
        Me.PictureBox73.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox73.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox73.TabIndex = 629
        Me.PictureBox73.TabStop = False
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(826, 100)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(124, 27)
        Me.Button36.TabIndex = 7
        Me.Button36.Text = "Sfoglia..."
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(128, 41)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(269, 17)
        Me.Label73.TabIndex = 6
        Me.Label73.Text = "Database selezionato per l'importazione :"
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(131, 72)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.ReadOnly = True
        Me.TextBox62.Size = New System.Drawing.Size(819, 22)
        Me.TextBox62.TabIndex = 5
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(44, 41)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(67, 79)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox13.TabIndex = 4
        Me.PictureBox13.TabStop = False
        '
        'Button35
        '
        Me.Button35.Image = CType(resources.GetObject("Button35.Image"), System.Drawing.Image)
        Me.Button35.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button35.Location = New System.Drawing.Point(985, 41)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(165, 86)
        Me.Button35.TabIndex = 3
        Me.Button35.Text = "Importa Database"
        Me.Button35.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel28.Controls.Add(Me.PictureBox68)
        Me.Panel28.Controls.Add(Me.Label72)
        Me.Panel28.Controls.Add(Me.TextBox61)
        Me.Panel28.Controls.Add(Me.Button34)
        Me.Panel28.Controls.Add(Me.PictureBox14)
        Me.Panel28.Location = New System.Drawing.Point(175, 30)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1194, 157)
        Me.Panel28.TabIndex = 0
        '
        'PictureBox68
        '
        Me.PictureBox68.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox68.Image = CType(resources.GetObject("PictureBox68.Image"), System.Drawing.Image)
        Me.PictureBox68.Location = New System.Drawing.Point(1128, 13)
        Me.PictureBox68.Name = "PictureBox68"
        Me.PictureBox68.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox68.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox68.TabIndex = 629
        Me.PictureBox68.TabStop = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(128, 41)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(139, 17)
        Me.Label72.TabIndex = 4
        Me.Label72.Text = "Database in utilizzo :"
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(131, 67)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.ReadOnly = True
        Me.TextBox61.Size = New System.Drawing.Size(819, 22)
        Me.TextBox61.TabIndex = 3
        '
        'Button34
        '
        Me.Button34.Image = CType(resources.GetObject("Button34.Image"), System.Drawing.Image)
        Me.Button34.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button34.Location = New System.Drawing.Point(985, 41)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(165, 79)
        Me.Button34.TabIndex = 2
        Me.Button34.Text = "Esporta Database"
        Me.Button34.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button34.UseVisualStyleBackColor = True
        '
        'PictureBox14
        '
        Me.PictureBox14.Image = CType(resources.GetObject("PictureBox14.Image"), System.Drawing.Image)
        Me.PictureBox14.Location = New System.Drawing.Point(44, 41)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(67, 79)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox14.TabIndex = 1
        Me.PictureBox14.TabStop = False
        '
        'TextBoxInternetCheck
        '
        Me.TextBoxInternetCheck.Location = New System.Drawing.Point(1491, 2)
        Me.TextBoxInternetCheck.Name = "TextBoxInternetCheck"
        Me.TextBoxInternetCheck.Size = New System.Drawing.Size(25, 22)
        Me.TextBoxInternetCheck.TabIndex = 596
        Me.TextBoxInternetCheck.Text = "0"
        Me.TextBoxInternetCheck.Visible = False
        '
        'TextBoxDemo
        '
        Me.TextBoxDemo.Location = New System.Drawing.Point(1451, 2)
        Me.TextBoxDemo.Name = "TextBoxDemo"
        Me.TextBoxDemo.Size = New System.Drawing.Size(25, 22)
        Me.TextBoxDemo.TabIndex = 599
        Me.TextBoxDemo.Text = "0"
        Me.TextBoxDemo.Visible = False
        '
        'SerialC
        '
        Me.SerialC.Location = New System.Drawing.Point(1297, 2)
        Me.SerialC.Name = "SerialC"
        Me.SerialC.Size = New System.Drawing.Size(139, 22)
        Me.SerialC.TabIndex = 600
        Me.SerialC.Visible = False
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.ForeColor = System.Drawing.Color.Black
        Me.CheckBox9.Location = New System.Drawing.Point(1188, 4)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(100, 21)
        Me.CheckBox9.TabIndex = 601
        Me.CheckBox9.Text = "CheckBox9"
        Me.CheckBox9.UseVisualStyleBackColor = True
        Me.CheckBox9.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PictureBox7
        '
        Me.PictureBox7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(1532, 3)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 22)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 606
        Me.PictureBox7.TabStop = False
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.FileName = "OpenFileDialog2"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'RALRANOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1580, 868)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.SerialC)
        Me.Controls.Add(Me.TextBoxDemo)
        Me.Controls.Add(Me.TextBoxInternetCheck)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "RALRANOR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NameType Sistema Tessera Sanitaria - Developed by TORVALIO Software"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()

    End Sub

End Class
