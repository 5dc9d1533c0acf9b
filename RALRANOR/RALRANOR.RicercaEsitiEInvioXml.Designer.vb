Partial Class RALRANOR
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column6.HeaderText = "Codice"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Panel11)
        Me.Panel4.Controls.Add(Me.Panel9)
        Me.Panel4.Controls.Add(Me.Panel7)
        Me.Panel4.Controls.Add(Me.Button11)
        Me.Panel4.Location = New System.Drawing.Point(8, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1124, 108)
        Me.Panel4.TabIndex = 601
        '
        'Panel11
        '
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.CheckBox17)
        Me.Panel11.Controls.Add(Me.CheckBox4)
        Me.Panel11.Controls.Add(Me.CheckBox5)
        Me.Panel11.Controls.Add(Me.CheckBox7)
        Me.Panel11.Controls.Add(Me.CheckBox6)
        Me.Panel11.Controls.Add(Me.Label41)
        Me.Panel11.Location = New System.Drawing.Point(608, 5)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(330, 96)
        Me.Panel11.TabIndex = 602
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.ForeColor = System.Drawing.Color.DarkViolet
        Me.CheckBox17.Location = New System.Drawing.Point(5, 70)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(290, 21)
        Me.CheckBox17.TabIndex = 603
        Me.CheckBox17.Text = "Mostra anche gli scontrini mai inviati"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Location = New System.Drawing.Point(5, 24)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox4.TabIndex = 604
        Me.CheckBox4.Text = "Inserimento"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.ForeColor = System.Drawing.Color.DarkGreen
        Me.CheckBox5.Location = New System.Drawing.Point(5, 46)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(98, 21)
        Me.CheckBox5.TabIndex = 605
        Me.CheckBox5.Text = "Variazione"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Checked = True
        Me.CheckBox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox7.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox7.Location = New System.Drawing.Point(150, 46)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(118, 21)
        Me.CheckBox7.TabIndex = 606
        Me.CheckBox7.Text = "Cancellazione"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Checked = True
        Me.CheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox6.ForeColor = System.Drawing.Color.DarkOrange
        Me.CheckBox6.Location = New System.Drawing.Point(150, 24)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(90, 21)
        Me.CheckBox6.TabIndex = 607
        Me.CheckBox6.Text = "Rimborso"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(3, 3)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(115, 17)
        Me.Label41.TabIndex = 608
        Me.Label41.Text = "Tipo Operazione"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.TextBox40)
        Me.Panel9.Controls.Add(Me.RadioButton5)
        Me.Panel9.Controls.Add(Me.RadioButton6)
        Me.Panel9.Controls.Add(Me.Label42)
        Me.Panel9.Location = New System.Drawing.Point(387, 5)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(215, 96)
        Me.Panel9.TabIndex = 609
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(5, 68)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(200, 22)
        Me.TextBox40.TabIndex = 610
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(5, 46)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(181, 21)
        Me.RadioButton5.TabIndex = 611
        Me.RadioButton5.Text = "Solo Tessera Sanitaria :"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Checked = True
        Me.RadioButton6.Location = New System.Drawing.Point(5, 24)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(193, 21)
        Me.RadioButton6.TabIndex = 612
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Tutte le Tessere Sanitarie"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(3, 3)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(121, 17)
        Me.Label42.TabIndex = 613
        Me.Label42.Text = "Tessera Sanitaria"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.DateTimePicker0)
        Me.Panel7.Controls.Add(Me.RadioButton7)
        Me.Panel7.Controls.Add(Me.NumericUpDown3)
        Me.Panel7.Controls.Add(Me.RadioButton8)
        Me.Panel7.Controls.Add(Me.RadioButton9)
        Me.Panel7.Controls.Add(Me.Label43)
        Me.Panel7.Location = New System.Drawing.Point(5, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(376, 96)
        Me.Panel7.TabIndex = 614
        '
        'DateTimePicker0
        '
        Me.DateTimePicker0.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker0.Location = New System.Drawing.Point(130, 61)
        Me.DateTimePicker0.Name = "DateTimePicker0"
        Me.DateTimePicker0.Size = New System.Drawing.Size(137, 22)
        Me.DateTimePicker0.TabIndex = 615
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(5, 62)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(117, 21)
        Me.RadioButton7.TabIndex = 616
        Me.RadioButton7.Text = "Solo il giorno"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(269, 30)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(91, 22)
        Me.NumericUpDown3.TabIndex = 617
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1900, 0, 0, 0})
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Checked = True
        Me.RadioButton8.Location = New System.Drawing.Point(170, 30)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton8.TabIndex = 618
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "Solo anno"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(5, 30)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(106, 21)
        Me.RadioButton9.TabIndex = 619
        Me.RadioButton9.Text = "Tutti gli anni"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(5, 5)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(101, 17)
        Me.Label43.TabIndex = 620
        Me.Label43.Text = "Filtri di Ricerca"
        '
        'Button11
        '
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button11.Location = New System.Drawing.Point(944, 5)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(170, 96)
        Me.Button11.TabIndex = 621
        Me.Button11.Text = "CERCA"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.Column11, Me.Column10, Me.Column4, Me.Column13, Me.Column14, Me.Column7, Me.Column2, Me.Column5, Me.Column15})
        Me.DataGridView1.Location = New System.Drawing.Point(8, 124)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(1124, 696)
        Me.DataGridView1.TabIndex = 622
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'Column11
        '
        Me.Column11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column11.HeaderText = "Tessera_Sanitaria"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column10.HeaderText = "Data_Doc."
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column4.HeaderText = "Num.Doc."
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'Column13
        '
        Me.Column13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column13.HeaderText = "Operazione"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        '
        'Column14
        '
        Me.Column14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column14.HeaderText = "Data_Operazione"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column7.HeaderText = "Protocollo"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column2.HeaderText = "ID_Documento"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column5.HeaderText = "ID_Operazione"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'Column15
        '
        Me.Column15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column15.HeaderText = ""
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage8.Controls.Add(Me.Panel13)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage8.TabIndex = 3
        Me.TabPage8.Text = "Invio e Visualizza XML"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.TabControl3)
        Me.Panel13.Location = New System.Drawing.Point(8, 6)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1541, 816)
        Me.Panel13.TabIndex = 623
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage9)
        Me.TabControl3.Controls.Add(Me.TabPage17)
        Me.TabControl3.Controls.Add(Me.TabPage10)
        Me.TabControl3.Location = New System.Drawing.Point(3, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(1531, 806)
        Me.TabControl3.TabIndex = 624
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage9.Controls.Add(Me.Label53)
        Me.TabPage9.Controls.Add(Me.TextBox45)
        Me.TabPage9.Controls.Add(Me.Button19)
        Me.TabPage9.Controls.Add(Me.Button20)
        Me.TabPage9.Controls.Add(Me.Panel15)
        Me.TabPage9.Controls.Add(Me.TextBox46)
        Me.TabPage9.Controls.Add(Me.TextBox47)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(1523, 777)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "Invio File XML"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(8, 10)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(150, 17)
        Me.Label53.TabIndex = 625
        Me.Label53.Text = "File XML da inviare :"
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(8, 32)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(394, 22)
        Me.TextBox45.TabIndex = 626
        '
        'Button19
        '
        Me.Button19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button19.Location = New System.Drawing.Point(408, 27)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(190, 32)
        Me.Button19.TabIndex = 627
        Me.Button19.Text = "Seleziona File XML"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.Yellow
        Me.Button20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.Location = New System.Drawing.Point(8, 70)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(590, 90)
        Me.Button20.TabIndex = 628
        Me.Button20.Text = "INVIA IL FILE XML SELEZIONATO"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.Label71)
        Me.Panel15.Controls.Add(Me.Label55)
        Me.Panel15.Controls.Add(Me.CheckBox2)
        Me.Panel15.Controls.Add(Me.CheckBox3)
        Me.Panel15.Controls.Add(Me.Label54)
        Me.Panel15.Controls.Add(Me.CheckBox8)
        Me.Panel15.Controls.Add(Me.CheckBox10)
        Me.Panel15.Location = New System.Drawing.Point(1118, 574)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(395, 195)
        Me.Panel15.TabIndex = 629
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(8, 6)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(230, 17)
        Me.Label71.TabIndex = 630
        Me.Label71.Text = "Dati della Struttura nel File XML"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(8, 26)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(300, 17)
        Me.Label55.TabIndex = 631
        Me.Label55.Text = "(spuntati se uguali a quelli della Struttura)"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(12, 52)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(130, 21)
        Me.CheckBox2.TabIndex = 632
        Me.CheckBox2.Text = "Codice Regione"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(12, 78)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox3.TabIndex = 633
        Me.CheckBox3.Text = "Codice ASL"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(12, 160)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(77, 17)
        Me.Label54.TabIndex = 634
        Me.Label54.Text = "Operazione"
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(12, 104)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox8.TabIndex = 635
        Me.CheckBox8.Text = "Codice SSA"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(12, 130)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(65, 21)
        Me.CheckBox10.TabIndex = 636
        Me.CheckBox10.Text = "P.Iva"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'TextBox46
        '
        Me.TextBox46.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox46.Location = New System.Drawing.Point(612, 8)
        Me.TextBox46.Multiline = True
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.ReadOnly = True
        Me.TextBox46.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox46.Size = New System.Drawing.Size(500, 761)
        Me.TextBox46.TabIndex = 637
        Me.TextBox46.WordWrap = False
        '
        'TextBox47
        '
        Me.TextBox47.BackColor = System.Drawing.Color.White
        Me.TextBox47.Font = New System.Drawing.Font("Courier New", 7.8!)
        Me.TextBox47.Location = New System.Drawing.Point(1118, 8)
        Me.TextBox47.Multiline = True
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.ReadOnly = True
        Me.TextBox47.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox47.Size = New System.Drawing.Size(395, 560)
        Me.TextBox47.TabIndex = 638
        '
        'TabPage17
        '
        Me.TabPage17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage17.Controls.Add(Me.Panel54)
        Me.TabPage17.Controls.Add(Me.Panel49)
        Me.TabPage17.Controls.Add(Me.TextBox80)
        Me.TabPage17.Controls.Add(Me.TextBox81)
        Me.TabPage17.Location = New System.Drawing.Point(4, 25)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(1523, 777)
        Me.TabPage17.TabIndex = 1
        Me.TabPage17.Text = "Invio Cartella File XML"
        '
        'Panel54
        '
        Me.Panel54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel54.Controls.Add(Me.CheckBox40)
        Me.Panel54.Controls.Add(Me.Button70)
        Me.Panel54.Controls.Add(Me.Label103)
        Me.Panel54.Controls.Add(Me.DataGridView7)
        Me.Panel54.Controls.Add(Me.ProgressBar6)
        Me.Panel54.Controls.Add(Me.TextBox79)
        Me.Panel54.Controls.Add(Me.Button60)
        Me.Panel54.Controls.Add(Me.Button61)
        Me.Panel54.Location = New System.Drawing.Point(6, 6)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(600, 765)
        Me.Panel54.TabIndex = 639
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Location = New System.Drawing.Point(8, 574)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(263, 21)
        Me.CheckBox40.TabIndex = 640
        Me.CheckBox40.Text = "Carica anche i File XML non validi"
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'Button70
        '
        Me.Button70.BackColor = System.Drawing.Color.Yellow
        Me.Button70.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button70.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button70.Location = New System.Drawing.Point(300, 604)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(285, 90)
        Me.Button70.TabIndex = 641
        Me.Button70.Text = "INVIA TUTTI I FILE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELL'ELENCO"
        Me.Button70.UseVisualStyleBackColor = False
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(8, 6)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(170, 17)
        Me.Label103.TabIndex = 642
        Me.Label103.Text = "Cartella dei File XML :"
        '
        'DataGridView7
        '
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.AllowUserToDeleteRows = False
        Me.DataGridView7.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView7.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn20, Me.Column18, Me.DataGridViewTextBoxColumn29})
        Me.DataGridView7.Location = New System.Drawing.Point(8, 64)
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.RowHeadersVisible = False
        Me.DataGridView7.RowTemplate.Height = 24
        Me.DataGridView7.Size = New System.Drawing.Size(580, 470)
        Me.DataGridView7.TabIndex = 643
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn17.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn18.HeaderText = "File"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn20.HeaderText = "Percorso"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'Column18
        '
        Me.Column18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column18.HeaderText = "Protocollo"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn29.HeaderText = ""
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        '
        'ProgressBar6
        '
        Me.ProgressBar6.Location = New System.Drawing.Point(8, 542)
        Me.ProgressBar6.Name = "ProgressBar6"
        Me.ProgressBar6.Size = New System.Drawing.Size(580, 24)
        Me.ProgressBar6.TabIndex = 644
        '
        'TextBox79
        '
        Me.TextBox79.Location = New System.Drawing.Point(8, 28)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(384, 22)
        Me.TextBox79.TabIndex = 645
        '
        'Button60
        '
        Me.Button60.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button60.Location = New System.Drawing.Point(398, 23)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(190, 32)
        Me.Button60.TabIndex = 646
        Me.Button60.Text = "Seleziona Cartella Files"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.BackColor = System.Drawing.Color.Yellow
        Me.Button61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button61.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button61.Location = New System.Drawing.Point(8, 604)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(285, 90)
        Me.Button61.TabIndex = 647
        Me.Button61.Text = "INVIA IL FILE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SELEZIONATO"
        Me.Button61.UseVisualStyleBackColor = False
        '
        'Panel49
        '
        Me.Panel49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel49.Controls.Add(Me.Label100)
        Me.Panel49.Controls.Add(Me.Label101)
        Me.Panel49.Controls.Add(Me.CheckBox36)
        Me.Panel49.Controls.Add(Me.CheckBox37)
        Me.Panel49.Controls.Add(Me.Label102)
        Me.Panel49.Controls.Add(Me.CheckBox38)
        Me.Panel49.Controls.Add(Me.CheckBox39)
        Me.Panel49.Location = New System.Drawing.Point(1118, 574)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(395, 195)
        Me.Panel49.TabIndex = 648
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(8, 6)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(230, 17)
        Me.Label100.TabIndex = 649
        Me.Label100.Text = "Dati della Struttura nel File XML"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(8, 26)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(300, 17)
        Me.Label101.TabIndex = 650
        Me.Label101.Text = "(spuntati se uguali a quelli della Struttura)"
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Location = New System.Drawing.Point(12, 52)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(130, 21)
        Me.CheckBox36.TabIndex = 651
        Me.CheckBox36.Text = "Codice Regione"
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Location = New System.Drawing.Point(12, 78)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox37.TabIndex = 652
        Me.CheckBox37.Text = "Codice ASL"
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(12, 160)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(77, 17)
        Me.Label102.TabIndex = 653
        Me.Label102.Text = "Operazione"
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Location = New System.Drawing.Point(12, 104)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox38.TabIndex = 654
        Me.CheckBox38.Text = "Codice SSA"
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Location = New System.Drawing.Point(12, 130)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(65, 21)
        Me.CheckBox39.TabIndex = 655
        Me.CheckBox39.Text = "P.Iva"
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'TextBox80
        '
        Me.TextBox80.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox80.Location = New System.Drawing.Point(612, 8)
        Me.TextBox80.Multiline = True
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.ReadOnly = True
        Me.TextBox80.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox80.Size = New System.Drawing.Size(500, 761)
        Me.TextBox80.TabIndex = 656
        Me.TextBox80.WordWrap = False
        '
        'TextBox81
        '
        Me.TextBox81.BackColor = System.Drawing.Color.White
        Me.TextBox81.Font = New System.Drawing.Font("Courier New", 7.8!)
        Me.TextBox81.Location = New System.Drawing.Point(1118, 8)
        Me.TextBox81.Multiline = True
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.ReadOnly = True
        Me.TextBox81.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox81.Size = New System.Drawing.Size(395, 560)
        Me.TextBox81.TabIndex = 657
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage10.Controls.Add(Me.Panel27)
        Me.TabPage10.Controls.Add(Me.Panel21)
        Me.TabPage10.Controls.Add(Me.TextBox49)
        Me.TabPage10.Controls.Add(Me.TextBox48)
        Me.TabPage10.Controls.Add(Me.DataGridView4)
        Me.TabPage10.Controls.Add(Me.Button21)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(1523, 777)
        Me.TabPage10.TabIndex = 2
        Me.TabPage10.Text = "Elenco Invii da XML"
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel27.Controls.Add(Me.Button33)
        Me.Panel27.Controls.Add(Me.TextBox60)
        Me.Panel27.Controls.Add(Me.TextBox59)
        Me.Panel27.Controls.Add(Me.Label69)
        Me.Panel27.Controls.Add(Me.Label70)
        Me.Panel27.Location = New System.Drawing.Point(1123, 482)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(394, 145)
        Me.Panel27.TabIndex = 658
        '
        'Button33
        '
        Me.Button33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button33.Location = New System.Drawing.Point(65, 96)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(232, 34)
        Me.Button33.TabIndex = 659
        Me.Button33.Text = "Richiedi CSV"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(65, 12)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.ReadOnly = True
        Me.TextBox60.Size = New System.Drawing.Size(232, 22)
        Me.TextBox60.TabIndex = 660
        Me.TextBox60.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(65, 40)
        Me.TextBox59.Multiline = True
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.ReadOnly = True
        Me.TextBox59.Size = New System.Drawing.Size(232, 48)
        Me.TextBox59.TabIndex = 661
        Me.TextBox59.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(8, 15)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(51, 17)
        Me.Label69.TabIndex = 662
        Me.Label69.Text = "Codice"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(20, 43)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(39, 17)
        Me.Label70.TabIndex = 663
        Me.Label70.Text = "Esito"
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel21.Controls.Add(Me.Panel22)
        Me.Panel21.Controls.Add(Me.Panel24)
        Me.Panel21.Controls.Add(Me.Button28)
        Me.Panel21.Location = New System.Drawing.Point(6, 6)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(760, 104)
        Me.Panel21.TabIndex = 664
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Controls.Add(Me.CheckBox12)
        Me.Panel22.Controls.Add(Me.CheckBox13)
        Me.Panel22.Controls.Add(Me.CheckBox15)
        Me.Panel22.Controls.Add(Me.CheckBox16)
        Me.Panel22.Controls.Add(Me.Label63)
        Me.Panel22.Location = New System.Drawing.Point(387, 5)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(250, 90)
        Me.Panel22.TabIndex = 665
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Location = New System.Drawing.Point(5, 30)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(105, 21)
        Me.CheckBox12.TabIndex = 666
        Me.CheckBox12.Text = "Inserimento"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Checked = True
        Me.CheckBox13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox13.ForeColor = System.Drawing.Color.DarkGreen
        Me.CheckBox13.Location = New System.Drawing.Point(5, 58)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(98, 21)
        Me.CheckBox13.TabIndex = 667
        Me.CheckBox13.Text = "Variazione"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Checked = True
        Me.CheckBox15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox15.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBox15.Location = New System.Drawing.Point(120, 58)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(118, 21)
        Me.CheckBox15.TabIndex = 668
        Me.CheckBox15.Text = "Cancellazione"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Checked = True
        Me.CheckBox16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox16.ForeColor = System.Drawing.Color.DarkOrange
        Me.CheckBox16.Location = New System.Drawing.Point(120, 30)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(90, 21)
        Me.CheckBox16.TabIndex = 669
        Me.CheckBox16.Text = "Rimborso"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(3, 5)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(115, 17)
        Me.Label63.TabIndex = 670
        Me.Label63.Text = "Tipo Operazione"
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Controls.Add(Me.DateTimePicker5)
        Me.Panel24.Controls.Add(Me.RadioButton17)
        Me.Panel24.Controls.Add(Me.NumericUpDown5)
        Me.Panel24.Controls.Add(Me.RadioButton18)
        Me.Panel24.Controls.Add(Me.RadioButton19)
        Me.Panel24.Controls.Add(Me.Label65)
        Me.Panel24.Location = New System.Drawing.Point(5, 5)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(376, 90)
        Me.Panel24.TabIndex = 671
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker5.Location = New System.Drawing.Point(130, 58)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(137, 22)
        Me.DateTimePicker5.TabIndex = 672
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(5, 59)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(117, 21)
        Me.RadioButton17.TabIndex = 673
        Me.RadioButton17.Text = "Solo il giorno"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Location = New System.Drawing.Point(269, 30)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(91, 22)
        Me.NumericUpDown5.TabIndex = 674
        Me.NumericUpDown5.Value = New Decimal(New Integer() {1900, 0, 0, 0})
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Checked = True
        Me.RadioButton18.Location = New System.Drawing.Point(170, 30)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton18.TabIndex = 675
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "Solo anno"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(5, 30)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(106, 21)
        Me.RadioButton19.TabIndex = 676
        Me.RadioButton19.Text = "Tutti gli anni"
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(5, 5)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(101, 17)
        Me.Label65.TabIndex = 677
        Me.Label65.Text = "Filtri di Ricerca"
        '
        'Button28
        '
        Me.Button28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button28.Location = New System.Drawing.Point(643, 5)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(106, 90)
        Me.Button28.TabIndex = 678
        Me.Button28.Text = "CERCA"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'TextBox49
        '
        Me.TextBox49.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox49.Location = New System.Drawing.Point(772, 6)
        Me.TextBox49.Multiline = True
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.ReadOnly = True
        Me.TextBox49.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox49.Size = New System.Drawing.Size(345, 765)
        Me.TextBox49.TabIndex = 679
        Me.TextBox49.WordWrap = False
        '
        'TextBox48
        '
        Me.TextBox48.BackColor = System.Drawing.Color.White
        Me.TextBox48.Font = New System.Drawing.Font("Courier New", 7.8!)
        Me.TextBox48.Location = New System.Drawing.Point(1123, 6)
        Me.TextBox48.Multiline = True
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.ReadOnly = True
        Me.TextBox48.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox48.Size = New System.Drawing.Size(394, 470)
        Me.TextBox48.TabIndex = 680
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn11, Me.Column8, Me.DataGridViewTextBoxColumn12, Me.Column17, Me.DataGridViewTextBoxColumn19})
        Me.DataGridView4.Location = New System.Drawing.Point(6, 116)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowTemplate.Height = 24
        Me.DataGridView4.Size = New System.Drawing.Size(760, 655)
        Me.DataGridView4.TabIndex = 681
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn10.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn13.HeaderText = "Data_Operazione"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Protocollo"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column8.HeaderText = "Operazione"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "File_XML"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'Column17
        '
        Me.Column17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column17.HeaderText = "Esito"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn19.HeaderText = ""
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        '
        'Button21
        '
        Me.Button21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button21.Location = New System.Drawing.Point(1123, 635)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(394, 90)
        Me.Button21.TabIndex = 682
        Me.Button21.Text = "RITIRA FILE PDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELL'OPERAZIONE SELEZIONATA"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage11.Controls.Add(Me.PictureBox122)
        Me.TabPage11.Controls.Add(Me.Panel32)
        Me.TabPage11.Controls.Add(Me.Button64)
        Me.TabPage11.Controls.Add(Me.Panel41)
        Me.TabPage11.Controls.Add(Me.Button52)
        Me.TabPage11.Controls.Add(Me.Panel40)
        Me.TabPage11.Controls.Add(Me.Button22)
        Me.TabPage11.Controls.Add(Me.TextBox50)
        Me.TabPage11.Controls.Add(Me.Label57)
        Me.TabPage11.Controls.Add(Me.ProgressBar2)
        Me.TabPage11.Controls.Add(Me.ProgressBar1)
        Me.TabPage11.Controls.Add(Me.TabControl4)
        Me.TabPage11.Controls.Add(Me.Panel16)
        Me.TabPage11.Controls.Add(Me.Button24)
        Me.TabPage11.Controls.Add(Me.DataGridView6)
        Me.TabPage11.Controls.Add(Me.Button23)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage11.TabIndex = 4
        Me.TabPage11.Text = "Invio da Registratore di Cassa"
        '
        'PictureBox122
        '
    End Sub

End Class
