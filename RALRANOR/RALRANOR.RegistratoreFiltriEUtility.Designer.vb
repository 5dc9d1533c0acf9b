Imports System.Xml
Imports System.Security.Cryptography
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.ComponentModel
Imports System.Math
Imports System.Data.OleDb


Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    'Finestra Utilities 
#Region "Utilities"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALRANOR))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.TextBox54)
        Me.Panel20.Controls.Add(Me.Label62)
        Me.Panel20.Controls.Add(Me.Button27)
        Me.Panel20.Location = New System.Drawing.Point(18, 19)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(350, 308)
        Me.Panel20.TabIndex = 575
        '
        'PictureBox87
        '
        Me.PictureBox87.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox87.Image = CType(resources.GetObject("PictureBox87.Image"), System.Drawing.Image)
        Me.PictureBox87.Location = New System.Drawing.Point(299, 229)
        Me.PictureBox87.Name = "PictureBox87"
        Me.PictureBox87.Size = New System.Drawing.Size(34, 34)
        Me.PictureBox87.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox87.TabIndex = 582
        Me.PictureBox87.TabStop = False
        '
        'PictureBox86
        '
        Me.PictureBox86.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox86.Image = CType(resources.GetObject("PictureBox86.Image"), System.Drawing.Image)
        Me.PictureBox86.Location = New System.Drawing.Point(263, 164)
        Me.PictureBox86.Name = "PictureBox86"
        Me.PictureBox86.Size = New System.Drawing.Size(34, 34)
        Me.PictureBox86.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox86.TabIndex = 581
        Me.PictureBox86.TabStop = False
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(65, 164)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(192, 34)
        Me.Button30.TabIndex = 580
        Me.Button30.Text = "Richiedi CSV"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(65, 110)
        Me.TextBox57.Multiline = True
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.ReadOnly = True
        Me.TextBox57.Size = New System.Drawing.Size(232, 48)
        Me.TextBox57.TabIndex = 579
        Me.TextBox57.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(20, 113)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(39, 17)
        Me.Label66.TabIndex = 578
        Me.Label66.Text = "Esito"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(65, 82)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.ReadOnly = True
        Me.TextBox58.Size = New System.Drawing.Size(232, 22)
        Me.TextBox58.TabIndex = 577
        Me.TextBox58.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(8, 85)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(51, 17)
        Me.Label67.TabIndex = 576
        Me.Label67.Text = "Codice"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(65, 40)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.ReadOnly = True
        Me.TextBox54.Size = New System.Drawing.Size(232, 22)
        Me.TextBox54.TabIndex = 575
        Me.TextBox54.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(13, 17)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(324, 17)
        Me.Label62.TabIndex = 574
        Me.Label62.Text = "Numero di Protocollo dell'operazione selezionata :"
        '
        'Button27
        '
        Me.Button27.Image = CType(resources.GetObject("Button27.Image"), System.Drawing.Image)
        Me.Button27.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button27.Location = New System.Drawing.Point(65, 204)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(232, 90)
        Me.Button27.TabIndex = 573
        Me.Button27.Text = "RITIRA FILE PDF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DELL'OPERAZIONE SELEZIONATA"
        Me.Button27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel16.Controls.Add(Me.TextBox83)
        Me.Panel16.Controls.Add(Me.Label108)
        Me.Panel16.Controls.Add(Me.CheckBox35)
        Me.Panel16.Controls.Add(Me.Button47)
        Me.Panel16.Controls.Add(Me.Panel33)
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Controls.Add(Me.Panel18)
        Me.Panel16.Controls.Add(Me.Panel19)
        Me.Panel16.Controls.Add(Me.Button25)
        Me.Panel16.Location = New System.Drawing.Point(7, 246)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1145, 100)
        Me.Panel16.TabIndex = 599
        '
        'TextBox83
        '
        Me.TextBox83.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox83.ForeColor = System.Drawing.Color.Red
        Me.TextBox83.Location = New System.Drawing.Point(981, 5)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(50, 22)
        Me.TextBox83.TabIndex = 562
        Me.TextBox83.Text = "88"
        Me.TextBox83.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(884, 8)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(95, 17)
        Me.Label108.TabIndex = 561
        Me.Label108.Text = "Tipo di Spesa"
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBox35.Location = New System.Drawing.Point(768, 68)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(113, 21)
        Me.CheckBox35.TabIndex = 560
        Me.CheckBox35.Text = "Cancellazioni"
        Me.CheckBox35.UseVisualStyleBackColor = True
        Me.CheckBox35.Visible = False
        '
        'Button47
        '
        Me.Button47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button47.Image = CType(resources.GetObject("Button47.Image"), System.Drawing.Image)
        Me.Button47.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button47.Location = New System.Drawing.Point(1038, 5)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(100, 88)
        Me.Button47.TabIndex = 559
        Me.Button47.Text = "Esporta Elenco xls"
        Me.Button47.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Panel33
        '
        Me.Panel33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel33.Controls.Add(Me.CheckBox33)
        Me.Panel33.Controls.Add(Me.NumericUpDown7)
        Me.Panel33.Controls.Add(Me.TextBox67)
        Me.Panel33.Controls.Add(Me.TextBox64)
        Me.Panel33.Controls.Add(Me.CheckBox20)
        Me.Panel33.Controls.Add(Me.CheckBox19)
        Me.Panel33.Location = New System.Drawing.Point(390, 5)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(150, 88)
        Me.Panel33.TabIndex = 525
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(4, 60)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(55, 21)
        Me.CheckBox33.TabIndex = 619
        Me.CheckBox33.Text = "Tot."
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.DecimalPlaces = 2
        Me.NumericUpDown7.Location = New System.Drawing.Point(72, 61)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(73, 22)
        Me.NumericUpDown7.TabIndex = 618
        Me.NumericUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(72, 33)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(73, 22)
        Me.TextBox67.TabIndex = 523
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(72, 5)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(73, 22)
        Me.TextBox64.TabIndex = 522
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(4, 33)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(62, 21)
        Me.CheckBox20.TabIndex = 1
        Me.CheckBox20.Text = "Disp."
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(62, 21)
        Me.CheckBox19.TabIndex = 0
        Me.CheckBox19.Text = "N.SC"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'Panel17
        '
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.CheckBox11)
        Me.Panel17.Controls.Add(Me.CheckBox14)
        Me.Panel17.Location = New System.Drawing.Point(764, 4)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(114, 57)
        Me.Panel17.TabIndex = 524
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckBox11.Location = New System.Drawing.Point(7, 4)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(81, 21)
        Me.CheckBox11.TabIndex = 517
        Me.CheckBox11.Text = "Inoltrato"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Checked = True
        Me.CheckBox14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox14.ForeColor = System.Drawing.Color.Red
        Me.CheckBox14.Location = New System.Drawing.Point(7, 30)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(104, 21)
        Me.CheckBox14.TabIndex = 519
        Me.CheckBox14.Text = "Da Inoltrare"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Controls.Add(Me.CheckBox43)
        Me.Panel18.Controls.Add(Me.CheckBox42)
        Me.Panel18.Controls.Add(Me.TextBox52)
        Me.Panel18.Controls.Add(Me.RadioButton10)
        Me.Panel18.Controls.Add(Me.RadioButton11)
        Me.Panel18.Location = New System.Drawing.Point(546, 5)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(208, 88)
        Me.Panel18.TabIndex = 515
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox43.Location = New System.Drawing.Point(4, 63)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(190, 19)
        Me.CheckBox43.TabIndex = 523
        Me.CheckBox43.Text = "Solo C.F. Formalmente Errati "
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(4, 6)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(174, 21)
        Me.CheckBox42.TabIndex = 522
        Me.CheckBox42.Text = "Solo Tessera Sanitaria"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(4, 33)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(193, 22)
        Me.TextBox52.TabIndex = 521
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(5, 30)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(181, 21)
        Me.RadioButton10.TabIndex = 1
        Me.RadioButton10.Text = "Solo Tessera Sanitaria :"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.RadioButton10.Visible = False
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Checked = True
        Me.RadioButton11.Location = New System.Drawing.Point(5, 3)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(193, 21)
        Me.RadioButton11.TabIndex = 0
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "Tutte le Tessere Sanitarie"
        Me.RadioButton11.UseVisualStyleBackColor = True
        Me.RadioButton11.Visible = False
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.Label59)
        Me.Panel19.Controls.Add(Me.DateTimePicker7)
        Me.Panel19.Controls.Add(Me.Label61)
        Me.Panel19.Controls.Add(Me.DateTimePicker4)
        Me.Panel19.Controls.Add(Me.RadioButton12)
        Me.Panel19.Controls.Add(Me.NumericUpDown4)
        Me.Panel19.Controls.Add(Me.RadioButton13)
        Me.Panel19.Controls.Add(Me.RadioButton14)
        Me.Panel19.Location = New System.Drawing.Point(7, 5)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(376, 88)
        Me.Panel19.TabIndex = 513
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(5, 5)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(101, 17)
        Me.Label59.TabIndex = 525
        Me.Label59.Text = "Filtri di Ricerca"
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker7.Location = New System.Drawing.Point(223, 54)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(137, 22)
        Me.DateTimePicker7.TabIndex = 626
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(201, 57)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(16, 17)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "a"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker4.Location = New System.Drawing.Point(58, 54)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(137, 22)
        Me.DateTimePicker4.TabIndex = 4
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(5, 55)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton12.TabIndex = 3
        Me.RadioButton12.Text = "Da"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(269, 27)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {1900, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(91, 22)
        Me.NumericUpDown4.TabIndex = 2
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1900, 0, 0, 0})
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Checked = True
        Me.RadioButton13.Location = New System.Drawing.Point(170, 27)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton13.TabIndex = 1
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "Solo anno"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(5, 27)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(106, 21)
        Me.RadioButton14.TabIndex = 0
        Me.RadioButton14.Text = "Tutti gli anni"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button25.Image = CType(resources.GetObject("Button25.Image"), System.Drawing.Image)
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button25.Location = New System.Drawing.Point(885, 30)
        Me.Button25.Margin = New System.Windows.Forms.Padding(4)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(146, 62)
        Me.Button25.TabIndex = 507
        Me.Button25.Text = "CERCA"
        Me.Button25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.ForeColor = System.Drawing.Color.White
        Me.Button24.Location = New System.Drawing.Point(7, 213)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(443, 27)
        Me.Button24.TabIndex = 598
        Me.Button24.Text = "Importa i dati dal File Selezionato"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'DataGridView6
        '
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.AllowUserToDeleteRows = False
        Me.DataGridView6.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.Column9, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.Column16, Me.DataGridViewTextBoxColumn30})
        Me.DataGridView6.Location = New System.Drawing.Point(7, 353)
        Me.DataGridView6.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.RowHeadersVisible = False
        Me.DataGridView6.RowTemplate.Height = 24
        Me.DataGridView6.Size = New System.Drawing.Size(990, 362)
        Me.DataGridView6.TabIndex = 595
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn21.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn21.Visible = False
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn22.HeaderText = "Tessera_Sanitaria"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Width = 153
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn23.HeaderText = "Data_Doc."
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 104
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn24.HeaderText = "Num.Doc."
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Width = 99
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column9.HeaderText = "Dispositivo"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 105
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn28.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn28.HeaderText = "Totale"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.Width = 77
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn25.HeaderText = "Operazione"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Width = 111
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn26.HeaderText = "Data_Operazione"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Width = 149
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn27.HeaderText = "Protocollo"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        '
        'Column16
        '
        Me.Column16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column16.HeaderText = "Esito"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.Width = 68
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn30.HeaderText = ""
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.Yellow
        Me.Button23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.Image = CType(resources.GetObject("Button23.Image"), System.Drawing.Image)
        Me.Button23.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button23.Location = New System.Drawing.Point(1158, 705)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(395, 87)
        Me.Button23.TabIndex = 594
        Me.Button23.Text = "INVIA TUTTI I DATI DALL'ELENCO"
        Me.Button23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button23.UseVisualStyleBackColor = False
        '
        'TabPage16
        '
        Me.TabPage16.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage16.Controls.Add(Me.Panel55)
        Me.TabPage16.Controls.Add(Me.Panel53)
        Me.TabPage16.Controls.Add(Me.Panel48)
        Me.TabPage16.Controls.Add(Me.Panel45)
        Me.TabPage16.Controls.Add(Me.Panel44)
        Me.TabPage16.Controls.Add(Me.Panel43)
        Me.TabPage16.Controls.Add(Me.Panel34)
        Me.TabPage16.Location = New System.Drawing.Point(4, 25)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(1559, 828)
        Me.TabPage16.TabIndex = 6
        Me.TabPage16.Text = "Utility"
        '
        'Panel55
        '
        Me.Panel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel55.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel55.Controls.Add(Me.Label109)
        Me.Panel55.Controls.Add(Me.Button71)
        Me.Panel55.Location = New System.Drawing.Point(831, 709)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(200, 100)
        Me.Panel55.TabIndex = 85
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(34, 7)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(126, 17)
        Me.Label109.TabIndex = 1
        Me.Label109.Text = "Scarica xml Olivetti"
        '
        'Button71
        '
        Me.Button71.BackgroundImage = CType(resources.GetObject("Button71.BackgroundImage"), System.Drawing.Image)
        Me.Button71.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button71.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button71.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button71.Location = New System.Drawing.Point(22, 33)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(147, 54)
        Me.Button71.TabIndex = 0
        Me.Button71.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Panel53
        '
        Me.Panel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel53.Controls.Add(Me.RadioButton78)
        Me.Panel53.Controls.Add(Me.RadioButton77)
        Me.Panel53.Controls.Add(Me.RadioButton76)
        Me.Panel53.Controls.Add(Me.RadioButton75)
        Me.Panel53.Controls.Add(Me.RadioButton74)
        Me.Panel53.Controls.Add(Me.RadioButton73)
        Me.Panel53.Controls.Add(Me.RadioButton72)
        Me.Panel53.Controls.Add(Me.RadioButton71)
        Me.Panel53.Controls.Add(Me.RadioButton70)
        Me.Panel53.Controls.Add(Me.RadioButton69)
        Me.Panel53.Controls.Add(Me.RadioButton68)
        Me.Panel53.Controls.Add(Me.Label107)
        Me.Panel53.Location = New System.Drawing.Point(1137, 709)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(402, 100)
        Me.Panel53.TabIndex = 84
        '
        'RadioButton78
        '
        Me.RadioButton78.AutoSize = True
        Me.RadioButton78.Location = New System.Drawing.Point(351, 39)
        Me.RadioButton78.Name = "RadioButton78"
        Me.RadioButton78.Size = New System.Drawing.Size(41, 21)
        Me.RadioButton78.TabIndex = 642
        Me.RadioButton78.TabStop = True
        Me.RadioButton78.Text = "IC"
        Me.RadioButton78.UseVisualStyleBackColor = True
        '
        'RadioButton77
        '
        Me.RadioButton77.AutoSize = True
        Me.RadioButton77.Location = New System.Drawing.Point(283, 66)
        Me.RadioButton77.Name = "RadioButton77"
        Me.RadioButton77.Size = New System.Drawing.Size(41, 21)
        Me.RadioButton77.TabIndex = 641
        Me.RadioButton77.TabStop = True
        Me.RadioButton77.Text = "PI"
        Me.RadioButton77.UseVisualStyleBackColor = True
        '
        'RadioButton76
        '
        Me.RadioButton76.AutoSize = True
        Me.RadioButton76.Location = New System.Drawing.Point(283, 39)
        Me.RadioButton76.Name = "RadioButton76"
        Me.RadioButton76.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton76.TabIndex = 640
        Me.RadioButton76.TabStop = True
        Me.RadioButton76.Text = "CT"
        Me.RadioButton76.UseVisualStyleBackColor = True
        '
        'RadioButton75
        '
        Me.RadioButton75.AutoSize = True
        Me.RadioButton75.Location = New System.Drawing.Point(210, 66)
        Me.RadioButton75.Name = "RadioButton75"
        Me.RadioButton75.Size = New System.Drawing.Size(48, 21)
        Me.RadioButton75.TabIndex = 639
        Me.RadioButton75.TabStop = True
        Me.RadioButton75.Text = "SR"
        Me.RadioButton75.UseVisualStyleBackColor = True
        '
        'RadioButton74
        '
        Me.RadioButton74.AutoSize = True
        Me.RadioButton74.Location = New System.Drawing.Point(210, 39)
        Me.RadioButton74.Name = "RadioButton74"
        Me.RadioButton74.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton74.TabIndex = 638
        Me.RadioButton74.TabStop = True
        Me.RadioButton74.Text = "AS"
        Me.RadioButton74.UseVisualStyleBackColor = True
        '
        'RadioButton73
        '
        Me.RadioButton73.AutoSize = True
        Me.RadioButton73.Location = New System.Drawing.Point(147, 66)
        Me.RadioButton73.Name = "RadioButton73"
        Me.RadioButton73.Size = New System.Drawing.Size(48, 21)
        Me.RadioButton73.TabIndex = 637
        Me.RadioButton73.TabStop = True
        Me.RadioButton73.Text = "AD"
        Me.RadioButton73.UseVisualStyleBackColor = True
        '
        'RadioButton72
        '
        Me.RadioButton72.AutoSize = True
        Me.RadioButton72.Location = New System.Drawing.Point(147, 39)
        Me.RadioButton72.Name = "RadioButton72"
        Me.RadioButton72.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton72.TabIndex = 636
        Me.RadioButton72.TabStop = True
        Me.RadioButton72.Text = "SP"
        Me.RadioButton72.UseVisualStyleBackColor = True
        '
        'RadioButton71
        '
        Me.RadioButton71.AutoSize = True
        Me.RadioButton71.Location = New System.Drawing.Point(83, 66)
        Me.RadioButton71.Name = "RadioButton71"
        Me.RadioButton71.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton71.TabIndex = 635
        Me.RadioButton71.TabStop = True
        Me.RadioButton71.Text = "SV"
        Me.RadioButton71.UseVisualStyleBackColor = True
        '
        'RadioButton70
        '
        Me.RadioButton70.AutoSize = True
        Me.RadioButton70.Location = New System.Drawing.Point(83, 39)
        Me.RadioButton70.Name = "RadioButton70"
        Me.RadioButton70.Size = New System.Drawing.Size(46, 21)
        Me.RadioButton70.TabIndex = 634
        Me.RadioButton70.TabStop = True
        Me.RadioButton70.Text = "FV"
        Me.RadioButton70.UseVisualStyleBackColor = True
        '
        'RadioButton69
        '
        Me.RadioButton69.AutoSize = True
        Me.RadioButton69.Location = New System.Drawing.Point(17, 66)
        Me.RadioButton69.Name = "RadioButton69"
        Me.RadioButton69.Size = New System.Drawing.Size(46, 21)
        Me.RadioButton69.TabIndex = 633
        Me.RadioButton69.TabStop = True
        Me.RadioButton69.Text = "FC"
        Me.RadioButton69.UseVisualStyleBackColor = True
        '
        'RadioButton68
        '
        Me.RadioButton68.AutoSize = True
        Me.RadioButton68.Location = New System.Drawing.Point(17, 39)
        Me.RadioButton68.Name = "RadioButton68"
        Me.RadioButton68.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton68.TabIndex = 632
        Me.RadioButton68.TabStop = True
        Me.RadioButton68.Text = "TK"
        Me.RadioButton68.UseVisualStyleBackColor = True
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(13, 13)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(188, 17)
        Me.Label107.TabIndex = 631
        Me.Label107.Text = "Tipologia di spesa impostata"
        '
        'Panel48
        '
        Me.Panel48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel48.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel48.Controls.Add(Me.PictureBox67)
        Me.Panel48.Controls.Add(Me.PictureBox66)
        Me.Panel48.Controls.Add(Me.PictureBox65)
        Me.Panel48.Controls.Add(Me.PictureBox64)
        Me.Panel48.Controls.Add(Me.ProgressBar5)
        Me.Panel48.Controls.Add(Me.PictureBox62)
        Me.Panel48.Controls.Add(Me.Button59)
        Me.Panel48.Controls.Add(Me.Button58)
        Me.Panel48.Controls.Add(Me.PictureBox61)
        Me.Panel48.Controls.Add(Me.TextBox78)
        Me.Panel48.Controls.Add(Me.Label93)
        Me.Panel48.Location = New System.Drawing.Point(833, 390)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(706, 307)
        Me.Panel48.TabIndex = 83
        '
        'PictureBox67
        '
        Me.PictureBox67.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox67.Image = CType(resources.GetObject("PictureBox67.Image"), System.Drawing.Image)
        Me.PictureBox67.Location = New System.Drawing.Point(496, 258)
        Me.PictureBox67.Name = "PictureBox67"
        Me.PictureBox67.Size = New System.Drawing.Size(34, 32)
        Me.PictureBox67.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox67.TabIndex = 639
        Me.PictureBox67.TabStop = False
        '
        'PictureBox66
        '
        Me.PictureBox66.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox66.Image = CType(resources.GetObject("PictureBox66.Image"), System.Drawing.Image)
        Me.PictureBox66.Location = New System.Drawing.Point(496, 220)
        Me.PictureBox66.Name = "PictureBox66"
        Me.PictureBox66.Size = New System.Drawing.Size(34, 32)
        Me.PictureBox66.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox66.TabIndex = 638
        Me.PictureBox66.TabStop = False
        '
        'PictureBox65
        '
        Me.PictureBox65.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox65.Image = CType(resources.GetObject("PictureBox65.Image"), System.Drawing.Image)
        Me.PictureBox65.Location = New System.Drawing.Point(496, 181)
        Me.PictureBox65.Name = "PictureBox65"
        Me.PictureBox65.Size = New System.Drawing.Size(34, 32)
        Me.PictureBox65.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox65.TabIndex = 637
        Me.PictureBox65.TabStop = False
        '
        'PictureBox64
        '
        Me.PictureBox64.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox64.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox64.Image = CType(resources.GetObject("PictureBox64.Image"), System.Drawing.Image)
        Me.PictureBox64.Location = New System.Drawing.Point(169, 199)
        Me.PictureBox64.Name = "PictureBox64"
        Me.PictureBox64.Size = New System.Drawing.Size(56, 73)
        Me.PictureBox64.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox64.TabIndex = 636
        Me.PictureBox64.TabStop = False
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(236, 224)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(254, 23)
        Me.ProgressBar5.TabIndex = 635
        '
        'PictureBox62
        '
        Me.PictureBox62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox62.Image = CType(resources.GetObject("PictureBox62.Image"), System.Drawing.Image)
        Me.PictureBox62.Location = New System.Drawing.Point(435, 141)
        Me.PictureBox62.Name = "PictureBox62"
        Me.PictureBox62.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox62.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox62.TabIndex = 634
        Me.PictureBox62.TabStop = False
        '
        'Button59
        '
        Me.Button59.Image = CType(resources.GetObject("Button59.Image"), System.Drawing.Image)
        Me.Button59.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button59.Location = New System.Drawing.Point(305, 141)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(124, 77)
        Me.Button59.TabIndex = 633
        Me.Button59.Text = "Genera più" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File xml"
        Me.Button59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Image = CType(resources.GetObject("Button58.Image"), System.Drawing.Image)
        Me.Button58.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button58.Location = New System.Drawing.Point(565, 13)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(124, 27)
        Me.Button58.TabIndex = 27
        Me.Button58.Text = "Sfoglia..."
        Me.Button58.UseVisualStyleBackColor = True
        '
        'PictureBox61
        '
        Me.PictureBox61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox61.Image = CType(resources.GetObject("PictureBox61.Image"), System.Drawing.Image)
        Me.PictureBox61.Location = New System.Drawing.Point(20, 18)
        Me.PictureBox61.Name = "PictureBox61"
        Me.PictureBox61.Size = New System.Drawing.Size(75, 86)
        Me.PictureBox61.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox61.TabIndex = 26
        Me.PictureBox61.TabStop = False
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(101, 55)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.ReadOnly = True
        Me.TextBox78.Size = New System.Drawing.Size(588, 22)
        Me.TextBox78.TabIndex = 25
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(101, 18)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(458, 34)
        Me.Label93.TabIndex = 24
        Me.Label93.Text = "Permette di dividere un file xml crittografato contenente tutti i documenti" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in p" & _
    "iù file ogniuno con un singolo documento"
        '
        'Panel45
        '
        Me.Panel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel45.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel45.Controls.Add(Me.PictureBox72)
        Me.Panel45.Controls.Add(Me.PictureBox71)
        Me.Panel45.Controls.Add(Me.PictureBox70)
        Me.Panel45.Controls.Add(Me.PictureBox69)
        Me.Panel45.Controls.Add(Me.ProgressBar3)
        Me.Panel45.Controls.Add(Me.Panel47)
        Me.Panel45.Controls.Add(Me.PictureBox58)
        Me.Panel45.Controls.Add(Me.Button57)
        Me.Panel45.Controls.Add(Me.Panel46)
        Me.Panel45.Controls.Add(Me.NumericUpDown8)
        Me.Panel45.Controls.Add(Me.Label99)
        Me.Panel45.Controls.Add(Me.DataGridView5)
        Me.Panel45.Controls.Add(Me.Button56)
        Me.Panel45.Controls.Add(Me.PictureBox57)
        Me.Panel45.Controls.Add(Me.TextBox77)
        Me.Panel45.Controls.Add(Me.Label98)
        Me.Panel45.Location = New System.Drawing.Point(12, 390)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(797, 307)
        Me.Panel45.TabIndex = 82
        '
        'PictureBox72
        '
        Me.PictureBox72.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox72.Image = CType(resources.GetObject("PictureBox72.Image"), System.Drawing.Image)
        Me.PictureBox72.Location = New System.Drawing.Point(416, 254)
        Me.PictureBox72.Name = "PictureBox72"
        Me.PictureBox72.Size = New System.Drawing.Size(27, 30)
        Me.PictureBox72.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox72.TabIndex = 640
        Me.PictureBox72.TabStop = False
        '
        'PictureBox71
        '
        Me.PictureBox71.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox71.Image = CType(resources.GetObject("PictureBox71.Image"), System.Drawing.Image)
        Me.PictureBox71.Location = New System.Drawing.Point(416, 218)
        Me.PictureBox71.Name = "PictureBox71"
        Me.PictureBox71.Size = New System.Drawing.Size(27, 30)
        Me.PictureBox71.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox71.TabIndex = 639
        Me.PictureBox71.TabStop = False
        '
        'PictureBox70
        '
        Me.PictureBox70.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox70.Image = CType(resources.GetObject("PictureBox70.Image"), System.Drawing.Image)
        Me.PictureBox70.Location = New System.Drawing.Point(416, 182)
        Me.PictureBox70.Name = "PictureBox70"
        Me.PictureBox70.Size = New System.Drawing.Size(27, 30)
        Me.PictureBox70.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox70.TabIndex = 638
        Me.PictureBox70.TabStop = False
        '
        'PictureBox69
        '
        Me.PictureBox69.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox69.Image = CType(resources.GetObject("PictureBox69.Image"), System.Drawing.Image)
        Me.PictureBox69.Location = New System.Drawing.Point(714, 198)
        Me.PictureBox69.Name = "PictureBox69"
        Me.PictureBox69.Size = New System.Drawing.Size(56, 73)
        Me.PictureBox69.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox69.TabIndex = 637
        Me.PictureBox69.TabStop = False
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(449, 223)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(254, 23)
        Me.ProgressBar3.TabIndex = 632
        '
        'Panel47
        '
        Me.Panel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel47.Controls.Add(Me.PictureBox59)
        Me.Panel47.Controls.Add(Me.RadioButton47)
        Me.Panel47.Controls.Add(Me.RadioButton46)
        Me.Panel47.Location = New System.Drawing.Point(402, 79)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(374, 40)
        Me.Panel47.TabIndex = 631
        '
        'PictureBox59
        '
        Me.PictureBox59.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox59.Image = CType(resources.GetObject("PictureBox59.Image"), System.Drawing.Image)
        Me.PictureBox59.Location = New System.Drawing.Point(343, 9)
        Me.PictureBox59.Name = "PictureBox59"
        Me.PictureBox59.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox59.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox59.TabIndex = 631
        Me.PictureBox59.TabStop = False
        '
        'RadioButton47
        '
        Me.RadioButton47.AutoSize = True
        Me.RadioButton47.Location = New System.Drawing.Point(169, 10)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.Size = New System.Drawing.Size(170, 21)
        Me.RadioButton47.TabIndex = 1
        Me.RadioButton47.Text = "File di Secondo Livello"
        Me.RadioButton47.UseVisualStyleBackColor = True
        '
        'RadioButton46
        '
        Me.RadioButton46.AutoSize = True
        Me.RadioButton46.Checked = True
        Me.RadioButton46.Location = New System.Drawing.Point(13, 10)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.Size = New System.Drawing.Size(150, 21)
        Me.RadioButton46.TabIndex = 0
        Me.RadioButton46.TabStop = True
        Me.RadioButton46.Text = "File di Primo Livello"
        Me.RadioButton46.UseVisualStyleBackColor = True
        '
        'PictureBox58
        '
        Me.PictureBox58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox58.Image = CType(resources.GetObject("PictureBox58.Image"), System.Drawing.Image)
        Me.PictureBox58.Location = New System.Drawing.Point(648, 140)
        Me.PictureBox58.Name = "PictureBox58"
        Me.PictureBox58.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox58.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox58.TabIndex = 630
        Me.PictureBox58.TabStop = False
        '
        'Button57
        '
        Me.Button57.Image = CType(resources.GetObject("Button57.Image"), System.Drawing.Image)
        Me.Button57.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button57.Location = New System.Drawing.Point(518, 140)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(124, 77)
        Me.Button57.TabIndex = 600
        Me.Button57.Text = "Genera un" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UNICO File"
        Me.Button57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Panel46
        '
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel46.Controls.Add(Me.RadioButton58)
        Me.Panel46.Controls.Add(Me.RadioButton45)
        Me.Panel46.Controls.Add(Me.RadioButton44)
        Me.Panel46.Controls.Add(Me.RadioButton43)
        Me.Panel46.Location = New System.Drawing.Point(21, 171)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(72, 124)
        Me.Panel46.TabIndex = 599
        '
        'RadioButton58
        '
        Me.RadioButton58.AutoSize = True
        Me.RadioButton58.Location = New System.Drawing.Point(11, 86)
        Me.RadioButton58.Name = "RadioButton58"
        Me.RadioButton58.Size = New System.Drawing.Size(52, 21)
        Me.RadioButton58.TabIndex = 3
        Me.RadioButton58.Text = ".log"
        Me.RadioButton58.UseVisualStyleBackColor = True
        '
        'RadioButton45
        '
        Me.RadioButton45.AutoSize = True
        Me.RadioButton45.Location = New System.Drawing.Point(11, 57)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(49, 21)
        Me.RadioButton45.TabIndex = 2
        Me.RadioButton45.Text = ".xls"
        Me.RadioButton45.UseVisualStyleBackColor = True
        '
        'RadioButton44
        '
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(11, 30)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(54, 21)
        Me.RadioButton44.TabIndex = 1
        Me.RadioButton44.Text = ".csv"
        Me.RadioButton44.UseVisualStyleBackColor = True
        '
        'RadioButton43
        '
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Checked = True
        Me.RadioButton43.Location = New System.Drawing.Point(11, 3)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(47, 21)
        Me.RadioButton43.TabIndex = 0
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = ".txt"
        Me.RadioButton43.UseVisualStyleBackColor = True
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.Location = New System.Drawing.Point(18, 140)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.ReadOnly = True
        Me.NumericUpDown8.Size = New System.Drawing.Size(75, 22)
        Me.NumericUpDown8.TabIndex = 598
        Me.NumericUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(15, 120)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(78, 17)
        Me.Label99.TabIndex = 597
    End Sub

#End Region


End Class
