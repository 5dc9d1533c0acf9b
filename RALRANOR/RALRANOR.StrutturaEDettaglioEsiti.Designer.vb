Partial Class RALRANOR
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALRANOR))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'Label15
        '
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "RAGIONE SOCIALE "
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Yellow
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.Location = New System.Drawing.Point(50, 253)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(1064, 42)
        Me.Button9.TabIndex = 17
        Me.Button9.Text = "S A L V A   D A T I"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage16)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Location = New System.Drawing.Point(6, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1567, 857)
        Me.TabControl1.TabIndex = 598
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Label111)
        Me.TabPage1.Controls.Add(Me.PictureBoxSMSMarketing)
        Me.TabPage1.Controls.Add(Me.PictureBox121)
        Me.TabPage1.Controls.Add(Me.Panel37)
        Me.TabPage1.Controls.Add(Me.PictureBox3)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.PictureBox5)
        Me.TabPage1.Controls.Add(Me.Button13)
        Me.TabPage1.Controls.Add(Me.Panel6)
        Me.TabPage1.Controls.Add(Me.PictureBox4)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.Panel5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dati Autenticazione Struttura"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(357, 139)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(190, 17)
        Me.Label111.TabIndex = 609
        Me.Label111.Text = "Acquisizione Nuova Clientela"
        '
        'PictureBoxSMSMarketing
        '
        Me.PictureBoxSMSMarketing.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxSMSMarketing.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBoxSMSMarketing.Image = CType(resources.GetObject("PictureBoxSMSMarketing.Image"), System.Drawing.Image)
        Me.PictureBoxSMSMarketing.Location = New System.Drawing.Point(336, 159)
        Me.PictureBoxSMSMarketing.Name = "PictureBoxSMSMarketing"
        Me.PictureBoxSMSMarketing.Size = New System.Drawing.Size(232, 147)
        Me.PictureBoxSMSMarketing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxSMSMarketing.TabIndex = 608
        Me.PictureBoxSMSMarketing.TabStop = False
        '
        'PictureBox121
        '
        Me.PictureBox121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox121.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox121.Image = CType(resources.GetObject("PictureBox121.Image"), System.Drawing.Image)
        Me.PictureBox121.Location = New System.Drawing.Point(958, 159)
        Me.PictureBox121.Name = "PictureBox121"
        Me.PictureBox121.Size = New System.Drawing.Size(232, 147)
        Me.PictureBox121.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox121.TabIndex = 607
        Me.PictureBox121.TabStop = False
        '
        'Panel37
        '
        Me.Panel37.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel37.Controls.Add(Me.Label68)
        Me.Panel37.Controls.Add(Me.Panel38)
        Me.Panel37.Controls.Add(Me.Button48)
        Me.Panel37.Controls.Add(Me.CheckBox23)
        Me.Panel37.Controls.Add(Me.CheckBox24)
        Me.Panel37.Controls.Add(Me.CheckBox21)
        Me.Panel37.Controls.Add(Me.CheckBox25)
        Me.Panel37.Controls.Add(Me.CheckBox30)
        Me.Panel37.Controls.Add(Me.CheckBox26)
        Me.Panel37.Controls.Add(Me.CheckBox22)
        Me.Panel37.Controls.Add(Me.CheckBox32)
        Me.Panel37.Controls.Add(Me.CheckBox31)
        Me.Panel37.Controls.Add(Me.CheckBox29)
        Me.Panel37.Controls.Add(Me.CheckBox28)
        Me.Panel37.Controls.Add(Me.CheckBox27)
        Me.Panel37.Location = New System.Drawing.Point(16, 714)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(1532, 108)
        Me.Panel37.TabIndex = 606
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(9, 11)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(322, 85)
        Me.Label68.TabIndex = 623
        Me.Label68.Text = resources.GetString("Label68.Text")
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel38
        '
        Me.Panel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel38.Controls.Add(Me.PictureBox80)
        Me.Panel38.Controls.Add(Me.Label60)
        Me.Panel38.Controls.Add(Me.Button49)
        Me.Panel38.Controls.Add(Me.ComboBox3)
        Me.Panel38.Location = New System.Drawing.Point(369, 5)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(275, 95)
        Me.Panel38.TabIndex = 622
        '
        'PictureBox80
        '
        Me.PictureBox80.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox80.Image = CType(resources.GetObject("PictureBox80.Image"), System.Drawing.Image)
        Me.PictureBox80.Location = New System.Drawing.Point(228, 61)
        Me.PictureBox80.Name = "PictureBox80"
        Me.PictureBox80.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox80.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox80.TabIndex = 622
        Me.PictureBox80.TabStop = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(18, 8)
        Me.Label60.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(232, 17)
        Me.Label60.TabIndex = 67
        Me.Label60.Text = "Seleziona la tua Tipologia di Attività"
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(21, 58)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(204, 26)
        Me.Button49.TabIndex = 621
        Me.Button49.Text = "Imposta Tipo di Spesa"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(21, 28)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(229, 24)
        Me.ComboBox3.TabIndex = 620
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.Lime
        Me.Button48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button48.Image = CType(resources.GetObject("Button48.Image"), System.Drawing.Image)
        Me.Button48.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button48.Location = New System.Drawing.Point(1297, 12)
        Me.Button48.Margin = New System.Windows.Forms.Padding(4)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(221, 88)
        Me.Button48.TabIndex = 619
        Me.Button48.Text = "SALVA TIPOLOGIA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tipologia Di Attività" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tipologia Di Spesa"
        Me.Button48.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button48.UseVisualStyleBackColor = False
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Location = New System.Drawing.Point(1105, 3)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(143, 21)
        Me.CheckBox23.TabIndex = 616
        Me.CheckBox23.Text = "CT (Cure Termali)"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(1105, 30)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(185, 21)
        Me.CheckBox24.TabIndex = 615
        Me.CheckBox24.Text = "PI (Protesica/Integrativa)"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New System.Drawing.Point(872, 57)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(189, 21)
        Me.CheckBox21.TabIndex = 618
        Me.CheckBox21.Text = "AS (Farmacia dei Servizi)"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Location = New System.Drawing.Point(1105, 57)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(167, 21)
        Me.CheckBox25.TabIndex = 614
        Me.CheckBox25.Text = "IC (Chirurgia Estetica)"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Location = New System.Drawing.Point(669, 57)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(189, 21)
        Me.CheckBox30.TabIndex = 609
        Me.CheckBox30.Text = "FV (Farmaco Veterinario)"
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Checked = True
        Me.CheckBox26.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox26.Location = New System.Drawing.Point(1105, 84)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(135, 21)
        Me.CheckBox26.TabIndex = 613
        Me.CheckBox26.Text = "AA (Altre Spese)"
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New System.Drawing.Point(872, 84)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(220, 21)
        Me.CheckBox22.TabIndex = 617
        Me.CheckBox22.Text = "SR (Diagnostiche/Strumentali)"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Location = New System.Drawing.Point(669, 3)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(93, 21)
        Me.CheckBox32.TabIndex = 607
        Me.CheckBox32.Text = "TK (Tiket)"
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Location = New System.Drawing.Point(669, 30)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(116, 21)
        Me.CheckBox31.TabIndex = 608
        Me.CheckBox31.Text = "FC (Farmaco)"
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Location = New System.Drawing.Point(669, 84)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(175, 21)
        Me.CheckBox29.TabIndex = 610
        Me.CheckBox29.Text = "SV (Spese Veterinarie)"
        Me.CheckBox29.UseVisualStyleBackColor = True
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.Location = New System.Drawing.Point(872, 3)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(192, 21)
        Me.CheckBox28.TabIndex = 611
        Me.CheckBox28.Text = "SP (Prestazioni Sanitarie)"
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Checked = True
        Me.CheckBox27.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox27.Location = New System.Drawing.Point(872, 30)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(135, 21)
        Me.CheckBox27.TabIndex = 612
        Me.CheckBox27.Text = "AD (Marchio CE)"
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(1478, 6)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(73, 64)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 605
        Me.PictureBox3.TabStop = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Blue
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(16, 631)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(1176, 77)
        Me.Button4.TabIndex = 604
        Me.Button4.Text = "Prova il Software Gestionale Professionale per Ottiche ""TORVALIO Ottica"""
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.UseVisualStyleBackColor = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(1198, 17)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(355, 289)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 603
        Me.PictureBox5.TabStop = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Yellow
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.Blue
        Me.Button13.Image = CType(resources.GetObject("Button13.Image"), System.Drawing.Image)
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button13.Location = New System.Drawing.Point(1198, 631)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(355, 73)
        Me.Button13.TabIndex = 602
        Me.Button13.Text = "Richiedi Assistenza Tecnica"
        Me.Button13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.Panel25)
        Me.Panel6.Controls.Add(Me.Button14)
        Me.Panel6.Controls.Add(Me.Label50)
        Me.Panel6.Controls.Add(Me.Label49)
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Controls.Add(Me.LinkLabel1)
        Me.Panel6.Controls.Add(Me.Label47)
        Me.Panel6.Controls.Add(Me.Label46)
        Me.Panel6.Controls.Add(Me.Label45)
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Location = New System.Drawing.Point(1196, 323)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(357, 302)
        Me.Panel6.TabIndex = 601
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel25.Controls.Add(Me.PictureBox9)
        Me.Panel25.Controls.Add(Me.Label64)
        Me.Panel25.Location = New System.Drawing.Point(162, 3)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(188, 35)
        Me.Panel25.TabIndex = 607
        '
        'PictureBox9
        '
        Me.PictureBox9.ErrorImage = CType(resources.GetObject("PictureBox9.ErrorImage"), System.Drawing.Image)
        Me.PictureBox9.InitialImage = CType(resources.GetObject("PictureBox9.InitialImage"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(153, 5)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(28, 23)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox9.TabIndex = 57
        Me.PictureBox9.TabStop = False
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(5, 8)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(142, 17)
        Me.Label64.TabIndex = 606
        Me.Label64.Text = "Connessione Internet"
        '
        'Button14
        '
        Me.Button14.Image = CType(resources.GetObject("Button14.Image"), System.Drawing.Image)
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button14.Location = New System.Drawing.Point(223, 252)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(115, 43)
        Me.Button14.TabIndex = 56
        Me.Button14.Text = "Aggiorna"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(14, 185)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(39, 17)
        Me.Label50.TabIndex = 55
        Me.Label50.Text = "MSG"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label49.Location = New System.Drawing.Point(14, 131)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(56, 17)
        Me.Label49.TabIndex = 54
        Me.Label49.Text = "Attivare"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(17, 231)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(257, 17)
        Me.Label48.TabIndex = 53
        Me.Label48.Text = "Distribuito in ""Comodato d'Uso"" da TORVALIO"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(17, 269)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(188, 17)
        Me.LinkLabel1.TabIndex = 52
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Developed By TORVALIO Software"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(14, 158)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(38, 17)
        Me.Label47.TabIndex = 51
        Me.Label47.Text = "Data"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(14, 101)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(61, 17)
        Me.Label46.TabIndex = 50
        Me.Label46.Text = "Modalità"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(14, 72)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(64, 17)
        Me.Label45.TabIndex = 49
        Me.Label45.Text = "Versione"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(14, 44)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(45, 17)
        Me.Label44.TabIndex = 48
        Me.Label44.Text = "Nome"
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(586, 17)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(366, 289)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 600
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(30, 17)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(279, 289)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 599
        Me.PictureBox2.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.PictureBox123)
        Me.TabPage2.Controls.Add(Me.CheckBox44)
        Me.TabPage2.Controls.Add(Me.Panel56)
        Me.TabPage2.Controls.Add(Me.PictureBox45)
        Me.TabPage2.Controls.Add(Me.Panel26)
        Me.TabPage2.Controls.Add(Me.PictureBox6)
        Me.TabPage2.Controls.Add(Me.Panel8)
        Me.TabPage2.Controls.Add(Me.TextBox10)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Controls.Add(Me.TextBox8)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.TextBox23)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.TextBox21)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.DateTimePicker1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.DateTimePicker3)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Button7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Trasmissione Singolo Documento"
        '
        'PictureBox123
        '
        Me.PictureBox123.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox123.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox123.Image = CType(resources.GetObject("PictureBox123.Image"), System.Drawing.Image)
        Me.PictureBox123.Location = New System.Drawing.Point(1030, 6)
        Me.PictureBox123.Name = "PictureBox123"
        Me.PictureBox123.Size = New System.Drawing.Size(510, 130)
        Me.PictureBox123.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox123.TabIndex = 608
        Me.PictureBox123.TabStop = False
        '
        'CheckBox44
        '
        Me.CheckBox44.AutoSize = True
        Me.CheckBox44.Location = New System.Drawing.Point(118, 115)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Size = New System.Drawing.Size(165, 21)
        Me.CheckBox44.TabIndex = 599
        Me.CheckBox44.Text = "Pagamento Tracciato"
        Me.CheckBox44.UseVisualStyleBackColor = True
        Me.CheckBox44.Visible = False
        '
        'Panel56
        '
        Me.Panel56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel56.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel56.Controls.Add(Me.Label110)
        Me.Panel56.Controls.Add(Me.NumericUpDown9)
        Me.Panel56.Controls.Add(Me.PictureBox109)
        Me.Panel56.Controls.Add(Me.PictureBox108)
        Me.Panel56.Controls.Add(Me.ComboBox5)
        Me.Panel56.Controls.Add(Me.CheckBox41)
        Me.Panel56.Location = New System.Drawing.Point(647, 6)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(376, 130)
        Me.Panel56.TabIndex = 598
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(4, 91)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(112, 17)
        Me.Label110.TabIndex = 600
        Me.Label110.Text = "Totale Detraibile"
        '
        'NumericUpDown9
        '
        Me.NumericUpDown9.DecimalPlaces = 2
        Me.NumericUpDown9.Location = New System.Drawing.Point(122, 89)
        Me.NumericUpDown9.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDown9.Name = "NumericUpDown9"
        Me.NumericUpDown9.Size = New System.Drawing.Size(113, 22)
        Me.NumericUpDown9.TabIndex = 599
        Me.NumericUpDown9.Tag = "6"
        Me.NumericUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox109
        '
        Me.PictureBox109.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox109.Image = CType(resources.GetObject("PictureBox109.Image"), System.Drawing.Image)
        Me.PictureBox109.Location = New System.Drawing.Point(213, 6)
        Me.PictureBox109.Name = "PictureBox109"
        Me.PictureBox109.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox109.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox109.TabIndex = 598
        Me.PictureBox109.TabStop = False
        '
        'PictureBox108
        '
        Me.PictureBox108.BackColor = System.Drawing.Color.White
        Me.PictureBox108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox108.Image = CType(resources.GetObject("PictureBox108.Image"), System.Drawing.Image)
        Me.PictureBox108.Location = New System.Drawing.Point(258, 3)
        Me.PictureBox108.Name = "PictureBox108"
        Me.PictureBox108.Size = New System.Drawing.Size(111, 120)
        Me.PictureBox108.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox108.TabIndex = 2
        Me.PictureBox108.TabStop = False
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(7, 36)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(228, 24)
        Me.ComboBox5.TabIndex = 1
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Location = New System.Drawing.Point(7, 7)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(181, 21)
        Me.CheckBox41.TabIndex = 0
        Me.CheckBox41.Text = "Associa al Tipo o Cassa"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'PictureBox45
        '
        Me.PictureBox45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox45.Image = CType(resources.GetObject("PictureBox45.Image"), System.Drawing.Image)
        Me.PictureBox45.Location = New System.Drawing.Point(613, 57)
        Me.PictureBox45.Name = "PictureBox45"
        Me.PictureBox45.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox45.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox45.TabIndex = 597
        Me.PictureBox45.TabStop = False
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel26.Controls.Add(Me.Label12)
        Me.Panel26.Controls.Add(Me.DateTimePicker2)
        Me.Panel26.Controls.Add(Me.TextBox13)
        Me.Panel26.Controls.Add(Me.TextBox9)
        Me.Panel26.Controls.Add(Me.Label11)
        Me.Panel26.Controls.Add(Me.TextBox11)
        Me.Panel26.Controls.Add(Me.Label10)
        Me.Panel26.Controls.Add(Me.Label8)
        Me.Panel26.Controls.Add(Me.Label9)
        Me.Panel26.Location = New System.Drawing.Point(1030, 696)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(510, 126)
        Me.Panel26.TabIndex = 596
        '
        'PictureBox6
        '
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(540, 761)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(100, 61)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 595
        Me.PictureBox6.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.TabControl2)
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Controls.Add(Me.Panel4)
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Esito Singole Trasmissioni"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Location = New System.Drawing.Point(1145, 8)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(411, 816)
        Me.TabControl2.TabIndex = 563
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.Button18)
        Me.TabPage4.Controls.Add(Me.TextBox41)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(403, 787)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Documento"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(14, 603)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(377, 64)
        Me.Button18.TabIndex = 562
        Me.Button18.Text = "Elimina dall'elenco Questo Scontrino/Fattura" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ed anche " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "l'elenco di Tutte le Opera" & _
    "zioni ad Associate"
        Me.Button18.UseVisualStyleBackColor = True
        Me.Button18.Visible = False
        '
        'TextBox41
        '
        Me.TextBox41.BackColor = System.Drawing.Color.White
        Me.TextBox41.Font = New System.Drawing.Font("Courier New", 7.8!)
        Me.TextBox41.Location = New System.Drawing.Point(14, 6)
        Me.TextBox41.Multiline = True
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.ReadOnly = True
        Me.TextBox41.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox41.Size = New System.Drawing.Size(377, 775)
        Me.TextBox41.TabIndex = 561
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.Button12)
        Me.TabPage5.Controls.Add(Me.TextBox42)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(403, 787)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "XML"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(6, 668)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(391, 113)
        Me.Button12.TabIndex = 558
        Me.Button12.Text = "ESPORTA FILE <XML> PER DELEGATO"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TextBox42
        '
        Me.TextBox42.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox42.Location = New System.Drawing.Point(6, 6)
        Me.TextBox42.Multiline = True
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.ReadOnly = True
        Me.TextBox42.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox42.Size = New System.Drawing.Size(391, 656)
        Me.TextBox42.TabIndex = 557
        Me.TextBox42.WordWrap = False
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.Panel14)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(403, 787)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "Esito Trasmissione"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel14.Controls.Add(Me.Button32)
        Me.Panel14.Controls.Add(Me.Button17)
        Me.Panel14.Controls.Add(Me.TextBox35)
        Me.Panel14.Controls.Add(Me.Label38)
        Me.Panel14.Controls.Add(Me.Label37)
        Me.Panel14.Controls.Add(Me.TextBox33)
        Me.Panel14.Controls.Add(Me.Label32)
        Me.Panel14.Controls.Add(Me.TextBox34)
        Me.Panel14.Controls.Add(Me.Label33)
        Me.Panel14.Controls.Add(Me.TextBox36)
        Me.Panel14.Controls.Add(Me.Label34)
        Me.Panel14.Controls.Add(Me.TextBox37)
        Me.Panel14.Controls.Add(Me.Label35)
        Me.Panel14.Controls.Add(Me.TextBox38)
        Me.Panel14.Controls.Add(Me.Label36)
        Me.Panel14.Controls.Add(Me.TextBox39)
        Me.Panel14.Controls.Add(Me.Label39)
        Me.Panel14.Controls.Add(Me.Label40)
        Me.Panel14.Location = New System.Drawing.Point(13, 15)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(374, 769)
        Me.Panel14.TabIndex = 558
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(100, 489)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(246, 34)
        Me.Button32.TabIndex = 581
        Me.Button32.Text = "Richiedi CSV"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Image = CType(resources.GetObject("Button17.Image"), System.Drawing.Image)
        Me.Button17.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button17.Location = New System.Drawing.Point(100, 530)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(246, 90)
        Me.Button17.TabIndex = 572
        Me.Button17.Text = "RITIRA FILE PDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELL'OPERAZIONE SELEZIONATA"
        Me.Button17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button17.UseVisualStyleBackColor = True
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(100, 249)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.ReadOnly = True
        Me.TextBox35.Size = New System.Drawing.Size(246, 22)
        Me.TextBox35.TabIndex = 536
        Me.TextBox35.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(24, 252)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 17)
        Me.Label38.TabIndex = 535
        Me.Label38.Text = "Esito RALRANOR"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 111)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(62, 17)
        Me.Label37.TabIndex = 534
        Me.Label37.Text = "dell'invio"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(100, 305)
        Me.TextBox33.Multiline = True
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.ReadOnly = True
        Me.TextBox33.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox33.Size = New System.Drawing.Size(246, 178)
        Me.TextBox33.TabIndex = 533
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(46, 305)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 17)
        Me.Label32.TabIndex = 532
        Me.Label32.Text = "Errore"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(100, 277)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.ReadOnly = True
        Me.TextBox34.Size = New System.Drawing.Size(246, 22)
        Me.TextBox34.TabIndex = 531
        Me.TextBox34.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(29, 280)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(65, 17)
        Me.Label33.TabIndex = 530
        Me.Label33.Text = "ID Errore"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(100, 221)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.ReadOnly = True
        Me.TextBox36.Size = New System.Drawing.Size(246, 22)
        Me.TextBox36.TabIndex = 529
        Me.TextBox36.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(56, 223)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(38, 17)
        Me.Label34.TabIndex = 528
        Me.Label34.Text = "Data"
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(100, 91)
        Me.TextBox37.Multiline = True
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.ReadOnly = True
        Me.TextBox37.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox37.Size = New System.Drawing.Size(246, 124)
        Me.TextBox37.TabIndex = 527
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(12, 94)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(82, 17)
        Me.Label35.TabIndex = 526
        Me.Label35.Text = "Descrizione"
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(100, 63)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.ReadOnly = True
        Me.TextBox38.Size = New System.Drawing.Size(246, 22)
        Me.TextBox38.TabIndex = 525
        Me.TextBox38.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 66)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(84, 17)
        Me.Label36.TabIndex = 524
        Me.Label36.Text = "Codice Invio"
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(100, 35)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.ReadOnly = True
        Me.TextBox39.Size = New System.Drawing.Size(246, 22)
        Me.TextBox39.TabIndex = 523
        Me.TextBox39.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(23, 38)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(71, 17)
        Me.Label39.TabIndex = 522
        Me.Label39.Text = "Protocollo"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(56, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(255, 17)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Dettaglio Esito Operazione Selezionata"
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage7.Controls.Add(Me.Panel12)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(403, 787)
        Me.TabPage7.TabIndex = 3
        Me.TabPage7.Text = "Esito da Protocollo"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12.Controls.Add(Me.TextBox44)
        Me.Panel12.Controls.Add(Me.Label52)
        Me.Panel12.Controls.Add(Me.Button16)
        Me.Panel12.Location = New System.Drawing.Point(19, 16)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(363, 188)
        Me.Panel12.TabIndex = 574
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(57, 40)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(246, 22)
        Me.TextBox44.TabIndex = 575
        Me.TextBox44.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(27, 15)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(294, 17)
        Me.Label52.TabIndex = 574
        Me.Label52.Text = "Inserire il Numero di Protocollo dell'invio dati :"
        '
        'Button16
        '
        Me.Button16.Image = CType(resources.GetObject("Button16.Image"), System.Drawing.Image)
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button16.Location = New System.Drawing.Point(57, 74)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(246, 90)
        Me.Button16.TabIndex = 573
        Me.Button16.Text = "RITIRA FILE PDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELL'OPERAZIONE SELEZIONATA"
        Me.Button16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button16.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column6})
        Me.DataGridView3.Location = New System.Drawing.Point(543, 164)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.RowTemplate.Height = 24
        Me.DataGridView3.Size = New System.Drawing.Size(446, 69)
        Me.DataGridView3.TabIndex = 562
        Me.DataGridView3.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.Width = 50
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn6.HeaderText = "Descrizione"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 111
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn7.HeaderText = "Q.tà"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 64
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn8.HeaderText = "Prezzo_unitario"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 136
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn9.HeaderText = "Tipo_Spesa"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
    End Sub

End Class
