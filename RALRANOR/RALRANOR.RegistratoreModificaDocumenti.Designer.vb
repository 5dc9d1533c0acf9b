Imports System.Xml
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Microsoft.Reporting.WinForms
Imports System.Deployment.Application
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form
#Region "InitializeComponent"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALRANOR))
        Me.RadioButton40.Size = New System.Drawing.Size(154, 21)
        Me.RadioButton40.TabIndex = 659
        Me.RadioButton40.Text = "Olivetti Nettuna 600"
        Me.RadioButton40.UseVisualStyleBackColor = True
        '
        'PictureBox33
        '
        Me.PictureBox33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox33.Image = CType(resources.GetObject("PictureBox33.Image"), System.Drawing.Image)
        Me.PictureBox33.Location = New System.Drawing.Point(647, 12)
        Me.PictureBox33.Name = "PictureBox33"
        Me.PictureBox33.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox33.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox33.TabIndex = 658
        Me.PictureBox33.TabStop = False
        '
        'PictureBox32
        '
        Me.PictureBox32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox32.Image = CType(resources.GetObject("PictureBox32.Image"), System.Drawing.Image)
        Me.PictureBox32.Location = New System.Drawing.Point(391, 160)
        Me.PictureBox32.Name = "PictureBox32"
        Me.PictureBox32.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox32.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox32.TabIndex = 656
        Me.PictureBox32.TabStop = False
        '
        'RadioButton39
        '
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(224, 161)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(149, 21)
        Me.RadioButton39.TabIndex = 657
        Me.RadioButton39.Text = "Olivetti Nettuna Jet"
        Me.RadioButton39.UseVisualStyleBackColor = True
        '
        'RadioButton38
        '
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(985, 12)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(95, 21)
        Me.RadioButton38.TabIndex = 655
        Me.RadioButton38.Text = "Chicago 3i"
        Me.RadioButton38.UseVisualStyleBackColor = True
        '
        'PictureBox31
        '
        Me.PictureBox31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox31.Image = CType(resources.GetObject("PictureBox31.Image"), System.Drawing.Image)
        Me.PictureBox31.Location = New System.Drawing.Point(1147, 12)
        Me.PictureBox31.Name = "PictureBox31"
        Me.PictureBox31.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox31.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox31.TabIndex = 654
        Me.PictureBox31.TabStop = False
        '
        'PictureBox30
        '
        Me.PictureBox30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox30.Image = CType(resources.GetObject("PictureBox30.Image"), System.Drawing.Image)
        Me.PictureBox30.Location = New System.Drawing.Point(647, 70)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox30.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox30.TabIndex = 652
        Me.PictureBox30.TabStop = False
        '
        'RadioButton37
        '
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Location = New System.Drawing.Point(470, 73)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.Size = New System.Drawing.Size(162, 21)
        Me.RadioButton37.TabIndex = 653
        Me.RadioButton37.Text = "Olivetti Nettuna 3000"
        Me.RadioButton37.UseVisualStyleBackColor = True
        '
        'RadioButton36
        '
        Me.RadioButton36.AutoSize = True
        Me.RadioButton36.Location = New System.Drawing.Point(224, 192)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.Size = New System.Drawing.Size(154, 21)
        Me.RadioButton36.TabIndex = 651
        Me.RadioButton36.Text = "Olivetti Nettuna 250"
        Me.RadioButton36.UseVisualStyleBackColor = True
        '
        'PictureBox29
        '
        Me.PictureBox29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox29.Image = CType(resources.GetObject("PictureBox29.Image"), System.Drawing.Image)
        Me.PictureBox29.Location = New System.Drawing.Point(391, 191)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox29.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox29.TabIndex = 650
        Me.PictureBox29.TabStop = False
        '
        'RadioButton35
        '
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(985, 254)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.Size = New System.Drawing.Size(151, 21)
        Me.RadioButton35.TabIndex = 649
        Me.RadioButton35.Text = "Wincor Nixdorf Link"
        Me.RadioButton35.UseVisualStyleBackColor = True
        '
        'PictureBox28
        '
        Me.PictureBox28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox28.Image = CType(resources.GetObject("PictureBox28.Image"), System.Drawing.Image)
        Me.PictureBox28.Location = New System.Drawing.Point(1147, 253)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox28.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox28.TabIndex = 648
        Me.PictureBox28.TabStop = False
        '
        'RadioButton34
        '
        Me.RadioButton34.AutoSize = True
        Me.RadioButton34.Location = New System.Drawing.Point(225, 99)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.Size = New System.Drawing.Size(104, 21)
        Me.RadioButton34.TabIndex = 40
        Me.RadioButton34.Text = "Honda RCH"
        Me.RadioButton34.UseVisualStyleBackColor = True
        '
        'PictureBox27
        '
        Me.PictureBox27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox27.Image = CType(resources.GetObject("PictureBox27.Image"), System.Drawing.Image)
        Me.PictureBox27.Location = New System.Drawing.Point(391, 99)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox27.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox27.TabIndex = 39
        Me.PictureBox27.TabStop = False
        '
        'RadioButton33
        '
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(8, 133)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(114, 21)
        Me.RadioButton33.TabIndex = 38
        Me.RadioButton33.Text = "Scontrini XLS"
        Me.RadioButton33.UseVisualStyleBackColor = True
        '
        'PictureBox26
        '
        Me.PictureBox26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox26.Image = CType(resources.GetObject("PictureBox26.Image"), System.Drawing.Image)
        Me.PictureBox26.Location = New System.Drawing.Point(156, 133)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox26.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox26.TabIndex = 37
        Me.PictureBox26.TabStop = False
        '
        'RadioButton32
        '
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(225, 224)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(154, 21)
        Me.RadioButton32.TabIndex = 36
        Me.RadioButton32.Text = "Olivetti Nettuna 300"
        Me.RadioButton32.UseVisualStyleBackColor = True
        '
        'RadioButton27
        '
        Me.RadioButton27.AutoSize = True
        Me.RadioButton27.Location = New System.Drawing.Point(8, 99)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(104, 21)
        Me.RadioButton27.TabIndex = 26
        Me.RadioButton27.Text = "Fatture XLS"
        Me.RadioButton27.UseVisualStyleBackColor = True
        '
        'RadioButton31
        '
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(736, 104)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(128, 21)
        Me.RadioButton31.TabIndex = 34
        Me.RadioButton31.Text = "Ditron Progress"
        Me.RadioButton31.UseVisualStyleBackColor = True
        '
        'PictureBox23
        '
        Me.PictureBox23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox23.Image = CType(resources.GetObject("PictureBox23.Image"), System.Drawing.Image)
        Me.PictureBox23.Location = New System.Drawing.Point(906, 103)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox23.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox23.TabIndex = 33
        Me.PictureBox23.TabStop = False
        '
        'PictureBox16
        '
        Me.PictureBox16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox16.Image = CType(resources.GetObject("PictureBox16.Image"), System.Drawing.Image)
        Me.PictureBox16.Location = New System.Drawing.Point(156, 100)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox16.TabIndex = 18
        Me.PictureBox16.TabStop = False
        '
        'PictureBox25
        '
        Me.PictureBox25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox25.Image = CType(resources.GetObject("PictureBox25.Image"), System.Drawing.Image)
        Me.PictureBox25.Location = New System.Drawing.Point(391, 222)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox25.TabIndex = 35
        Me.PictureBox25.TabStop = False
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.CheckBox18.Location = New System.Drawing.Point(12, 100)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(140, 21)
        Me.CheckBox18.TabIndex = 17
        Me.CheckBox18.Text = "Fatture Raltavio"
        Me.CheckBox18.UseVisualStyleBackColor = True
        Me.CheckBox18.Visible = False
        '
        'PictureBox22
        '
        Me.PictureBox22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox22.Image = CType(resources.GetObject("PictureBox22.Image"), System.Drawing.Image)
        Me.PictureBox22.Location = New System.Drawing.Point(906, 72)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox22.TabIndex = 31
        Me.PictureBox22.TabStop = False
        '
        'PictureBox19
        '
        Me.PictureBox19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox19.Image = CType(resources.GetObject("PictureBox19.Image"), System.Drawing.Image)
        Me.PictureBox19.Location = New System.Drawing.Point(156, 67)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox19.TabIndex = 23
        Me.PictureBox19.TabStop = False
        '
        'RadioButton30
        '
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(736, 72)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(125, 21)
        Me.RadioButton30.TabIndex = 32
        Me.RadioButton30.Text = "Ditron MI320EJ"
        Me.RadioButton30.UseVisualStyleBackColor = True
        '
        'RadioButton26
        '
        Me.RadioButton26.AutoSize = True
        Me.RadioButton26.Location = New System.Drawing.Point(8, 68)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(109, 21)
        Me.RadioButton26.TabIndex = 24
        Me.RadioButton26.Text = "XML Multiplo"
        Me.RadioButton26.UseVisualStyleBackColor = True
        '
        'PictureBox21
        '
        Me.PictureBox21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox21.Image = CType(resources.GetObject("PictureBox21.Image"), System.Drawing.Image)
        Me.PictureBox21.Location = New System.Drawing.Point(1147, 42)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox21.TabIndex = 29
        Me.PictureBox21.TabStop = False
        '
        'RadioButton29
        '
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(985, 43)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(135, 21)
        Me.RadioButton29.TabIndex = 30
        Me.RadioButton29.Text = "MCT Over Globe"
        Me.RadioButton29.UseVisualStyleBackColor = True
        '
        'PictureBox15
        '
        Me.PictureBox15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox15.Image = CType(resources.GetObject("PictureBox15.Image"), System.Drawing.Image)
        Me.PictureBox15.Location = New System.Drawing.Point(647, 42)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox15.TabIndex = 15
        Me.PictureBox15.TabStop = False
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(736, 43)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(119, 21)
        Me.RadioButton25.TabIndex = 22
        Me.RadioButton25.Text = "Ditron Quadra"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(225, 12)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(125, 21)
        Me.RadioButton15.TabIndex = 8
        Me.RadioButton15.Text = "RCH Touch Me"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(8, 227)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(106, 21)
        Me.RadioButton16.TabIndex = 10
        Me.RadioButton16.Text = "Smarty EPM"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'PictureBox17
        '
        Me.PictureBox17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox17.Image = CType(resources.GetObject("PictureBox17.Image"), System.Drawing.Image)
        Me.PictureBox17.Location = New System.Drawing.Point(906, 12)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox17.TabIndex = 19
        Me.PictureBox17.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(1147, 194)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox12.TabIndex = 13
        Me.PictureBox12.TabStop = False
        '
        'RadioButton28
        '
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(985, 316)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(129, 21)
        Me.RadioButton28.TabIndex = 28
        Me.RadioButton28.Text = "Custom KUBE F"
        Me.RadioButton28.UseVisualStyleBackColor = True
        '
        'PictureBox11
        '
        Me.PictureBox11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(156, 227)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 9
        Me.PictureBox11.TabStop = False
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(470, 43)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(154, 21)
        Me.RadioButton21.TabIndex = 16
        Me.RadioButton21.Text = "Olivetti Nettuna 700"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'PictureBox18
        '
        Me.PictureBox18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox18.Image = CType(resources.GetObject("PictureBox18.Image"), System.Drawing.Image)
        Me.PictureBox18.Location = New System.Drawing.Point(906, 42)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox18.TabIndex = 21
        Me.PictureBox18.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(391, 12)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 7
        Me.PictureBox10.TabStop = False
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(985, 195)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(156, 21)
        Me.RadioButton20.TabIndex = 14
        Me.RadioButton20.Text = "Custom Big 2 Touch"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(736, 13)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(111, 21)
        Me.RadioButton24.TabIndex = 20
        Me.RadioButton24.Text = "Ditron Nesso"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'PictureBox20
        '
        Me.PictureBox20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox20.Image = CType(resources.GetObject("PictureBox20.Image"), System.Drawing.Image)
        Me.PictureBox20.Location = New System.Drawing.Point(1147, 314)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox20.TabIndex = 27
        Me.PictureBox20.TabStop = False
        '
        'Button64
        '
        Me.Button64.BackColor = System.Drawing.Color.Yellow
        Me.Button64.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button64.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button64.Image = CType(resources.GetObject("Button64.Image"), System.Drawing.Image)
        Me.Button64.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button64.Location = New System.Drawing.Point(1369, 705)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(184, 87)
        Me.Button64.TabIndex = 635
        Me.Button64.Text = "INOLTRO"
        Me.Button64.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button64.UseVisualStyleBackColor = False
        Me.Button64.Visible = False
        '
        'Panel41
        '
        Me.Panel41.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel41.Controls.Add(Me.PictureBox114)
        Me.Panel41.Controls.Add(Me.Button72)
        Me.Panel41.Controls.Add(Me.TextBox56)
        Me.Panel41.Controls.Add(Me.TextBox63)
        Me.Panel41.Controls.Add(Me.Button45)
        Me.Panel41.Controls.Add(Me.TextBox65)
        Me.Panel41.Controls.Add(Me.TextBox66)
        Me.Panel41.Controls.Add(Me.Label74)
        Me.Panel41.Controls.Add(Me.Label75)
        Me.Panel41.Controls.Add(Me.DateTimePicker6)
        Me.Panel41.Controls.Add(Me.Button39)
        Me.Panel41.Controls.Add(Me.Label76)
        Me.Panel41.Controls.Add(Me.TextBox55)
        Me.Panel41.Controls.Add(Me.Label77)
        Me.Panel41.Controls.Add(Me.Panel30)
        Me.Panel41.Controls.Add(Me.NumericUpDown6)
        Me.Panel41.Controls.Add(Me.Button38)
        Me.Panel41.Controls.Add(Me.Label78)
        Me.Panel41.Controls.Add(Me.Button37)
        Me.Panel41.Location = New System.Drawing.Point(8, 722)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(1144, 100)
        Me.Panel41.TabIndex = 633
        '
        'PictureBox114
        '
        Me.PictureBox114.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox114.Image = CType(resources.GetObject("PictureBox114.Image"), System.Drawing.Image)
        Me.PictureBox114.Location = New System.Drawing.Point(626, 8)
        Me.PictureBox114.Name = "PictureBox114"
        Me.PictureBox114.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox114.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox114.TabIndex = 629
        Me.PictureBox114.TabStop = False
        '
        'Button72
        '
        Me.Button72.BackColor = System.Drawing.Color.White
        Me.Button72.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button72.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button72.Location = New System.Drawing.Point(654, 62)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(103, 31)
        Me.Button72.TabIndex = 627
        Me.Button72.Text = "Inserisci"
        Me.Button72.UseVisualStyleBackColor = False
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(15, 8)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.ReadOnly = True
        Me.TextBox56.Size = New System.Drawing.Size(605, 22)
        Me.TextBox56.TabIndex = 605
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(15, 63)
        Me.TextBox63.MaxLength = 16
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(170, 22)
        Me.TextBox63.TabIndex = 607
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.Blue
        Me.Button45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button45.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button45.ForeColor = System.Drawing.Color.White
        Me.Button45.Location = New System.Drawing.Point(763, 3)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(101, 90)
        Me.Button45.TabIndex = 626
        Me.Button45.Text = "Variazione"
        Me.Button45.UseVisualStyleBackColor = False
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(352, 63)
        Me.TextBox65.MaxLength = 20
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(104, 22)
        Me.TextBox65.TabIndex = 609
        Me.TextBox65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(462, 63)
        Me.TextBox66.MaxLength = 3
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(74, 22)
        Me.TextBox66.TabIndex = 610
        Me.TextBox66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(14, 43)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(120, 17)
        Me.Label74.TabIndex = 612
        Me.Label74.Text = "Tessera Sanitaria"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(210, 44)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(114, 17)
        Me.Label75.TabIndex = 613
        Me.Label75.Text = "Data Documento"
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker6.Location = New System.Drawing.Point(213, 63)
        Me.DateTimePicker6.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(133, 22)
        Me.DateTimePicker6.TabIndex = 614
        '
        'Button39
        '
        Me.Button39.Image = CType(resources.GetObject("Button39.Image"), System.Drawing.Image)
        Me.Button39.Location = New System.Drawing.Point(186, 62)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(25, 24)
        Me.Button39.TabIndex = 624
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(349, 44)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(74, 17)
        Me.Label76.TabIndex = 615
        Me.Label76.Text = "Num. Doc."
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(14, 18)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(36, 22)
        Me.TextBox55.TabIndex = 604
        Me.TextBox55.Visible = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(461, 44)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(76, 17)
        Me.Label77.TabIndex = 616
        Me.Label77.Text = "Dispositivo"
        '
        'Panel30
        '
        Me.Panel30.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel30.Controls.Add(Me.CheckBox45)
        Me.Panel30.Controls.Add(Me.RadioButton22)
        Me.Panel30.Controls.Add(Me.RadioButton23)
        Me.Panel30.Controls.Add(Me.Button29)
        Me.Panel30.Location = New System.Drawing.Point(975, 8)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(162, 85)
        Me.Panel30.TabIndex = 623
        '
        'CheckBox45
        '
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.Location = New System.Drawing.Point(94, 4)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Size = New System.Drawing.Size(58, 21)
        Me.CheckBox45.TabIndex = 623
        Me.CheckBox45.Text = "Tutti"
        Me.CheckBox45.UseVisualStyleBackColor = True
        Me.CheckBox45.Visible = False
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton22.Location = New System.Drawing.Point(3, 2)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(76, 20)
        Me.RadioButton22.TabIndex = 621
        Me.RadioButton22.TabStop = True
        Me.RadioButton22.Text = "Inoltrato"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton23.Location = New System.Drawing.Point(3, 24)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(98, 20)
        Me.RadioButton23.TabIndex = 622
        Me.RadioButton23.TabStop = True
        Me.RadioButton23.Text = "Da Inoltrare"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(2, 45)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(148, 30)
        Me.Button29.TabIndex = 606
        Me.Button29.Text = "Imposta Inoltro"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.DecimalPlaces = 2
        Me.NumericUpDown6.Location = New System.Drawing.Point(542, 63)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(106, 22)
        Me.NumericUpDown6.TabIndex = 617
        Me.NumericUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.Red
        Me.Button38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button38.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button38.Location = New System.Drawing.Point(870, 3)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(99, 90)
        Me.Button38.TabIndex = 620
        Me.Button38.Text = "Elimina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selezione"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(551, 43)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(81, 17)
        Me.Label78.TabIndex = 618
        Me.Label78.Text = "Totale Doc."
        '
        'Button37
        '
        Me.Button37.BackColor = System.Drawing.Color.Lime
        Me.Button37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button37.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button37.Location = New System.Drawing.Point(654, 3)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(103, 57)
        Me.Button37.TabIndex = 619
        Me.Button37.Text = "Modifica" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selezione"
        Me.Button37.UseVisualStyleBackColor = False
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button52.ForeColor = System.Drawing.Color.Black
        Me.Button52.Image = CType(resources.GetObject("Button52.Image"), System.Drawing.Image)
        Me.Button52.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button52.Location = New System.Drawing.Point(1158, 705)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(179, 87)
        Me.Button52.TabIndex = 634
        Me.Button52.Text = "CANCELLAZIONE"
        Me.Button52.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button52.UseVisualStyleBackColor = False
        Me.Button52.Visible = False
        '
        'Panel40
        '
        Me.Panel40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel40.Controls.Add(Me.Panel50)
        Me.Panel40.Controls.Add(Me.Panel42)
        Me.Panel40.Controls.Add(Me.Panel39)
        Me.Panel40.Location = New System.Drawing.Point(1004, 353)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(148, 362)
        Me.Panel40.TabIndex = 632
        '
        'Panel50
        '
        Me.Panel50.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel50.Controls.Add(Me.Button66)
        Me.Panel50.Controls.Add(Me.Button65)
        Me.Panel50.Controls.Add(Me.Label105)
        Me.Panel50.Controls.Add(Me.PictureBox77)
        Me.Panel50.Controls.Add(Me.Button63)
        Me.Panel50.Controls.Add(Me.TextBox82)
        Me.Panel50.Location = New System.Drawing.Point(8, 126)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(130, 157)
        Me.Panel50.TabIndex = 635
        '
        'Button66
        '
        Me.Button66.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button66.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button66.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button66.Location = New System.Drawing.Point(8, 118)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(111, 30)
        Me.Button66.TabIndex = 632
        Me.Button66.Text = "Rimuovi"
        Me.Button66.UseVisualStyleBackColor = False
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button65.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button65.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button65.Location = New System.Drawing.Point(8, 85)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(111, 30)
        Me.Button65.TabIndex = 631
        Me.Button65.Text = "Suffisso"
        Me.Button65.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button65.UseVisualStyleBackColor = False
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(6, 4)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(102, 17)
        Me.Label105.TabIndex = 630
        Me.Label105.Text = "Numeraz. Doc."
        '
        'PictureBox77
        '
        Me.PictureBox77.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox77.Image = CType(resources.GetObject("PictureBox77.Image"), System.Drawing.Image)
        Me.PictureBox77.Location = New System.Drawing.Point(98, 24)
        Me.PictureBox77.Name = "PictureBox77"
        Me.PictureBox77.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox77.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox77.TabIndex = 628
        Me.PictureBox77.TabStop = False
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button63.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button63.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button63.Location = New System.Drawing.Point(8, 52)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(111, 30)
        Me.Button63.TabIndex = 627
        Me.Button63.Text = "Prefisso"
        Me.Button63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button63.UseVisualStyleBackColor = False
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(9, 24)
        Me.TextBox82.MaxLength = 20
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(83, 22)
        Me.TextBox82.TabIndex = 629
        Me.TextBox82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel42
        '
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel42.Controls.Add(Me.PictureBox53)
        Me.Panel42.Controls.Add(Me.Button51)
        Me.Panel42.Location = New System.Drawing.Point(8, 289)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(130, 66)
        Me.Panel42.TabIndex = 632
        '
        'PictureBox53
        '
        Me.PictureBox53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox53.Image = CType(resources.GetObject("PictureBox53.Image"), System.Drawing.Image)
        Me.PictureBox53.Location = New System.Drawing.Point(98, 5)
        Me.PictureBox53.Name = "PictureBox53"
        Me.PictureBox53.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox53.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox53.TabIndex = 629
        Me.PictureBox53.TabStop = False
        '
        'Button51
        '
        Me.Button51.BackColor = System.Drawing.Color.Red
        Me.Button51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button51.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button51.Location = New System.Drawing.Point(9, 3)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(83, 54)
        Me.Button51.TabIndex = 621
        Me.Button51.Text = "Elimina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tutti !"
        Me.Button51.UseVisualStyleBackColor = False
        '
        'Panel39
        '
        Me.Panel39.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel39.Controls.Add(Me.Label92)
        Me.Panel39.Controls.Add(Me.PictureBox52)
        Me.Panel39.Controls.Add(Me.Button50)
        Me.Panel39.Controls.Add(Me.TextBox75)
        Me.Panel39.Location = New System.Drawing.Point(8, 8)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(130, 112)
        Me.Panel39.TabIndex = 631
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(6, 4)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(76, 17)
        Me.Label92.TabIndex = 630
        Me.Label92.Text = "Dispositivo"
        '
        'PictureBox52
        '
        Me.PictureBox52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox52.Image = CType(resources.GetObject("PictureBox52.Image"), System.Drawing.Image)
        Me.PictureBox52.Location = New System.Drawing.Point(98, 24)
        Me.PictureBox52.Name = "PictureBox52"
        Me.PictureBox52.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox52.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox52.TabIndex = 628
        Me.PictureBox52.TabStop = False
        '
        'Button50
        '
        Me.Button50.BackColor = System.Drawing.Color.Aqua
        Me.Button50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button50.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button50.Location = New System.Drawing.Point(8, 52)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(111, 51)
        Me.Button50.TabIndex = 627
        Me.Button50.Text = "Imposta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tutti !"
        Me.Button50.UseVisualStyleBackColor = False
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(9, 24)
        Me.TextBox75.MaxLength = 3
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(83, 22)
        Me.TextBox75.TabIndex = 629
        Me.TextBox75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button22
        '
        Me.Button22.Image = CType(resources.GetObject("Button22.Image"), System.Drawing.Image)
        Me.Button22.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button22.Location = New System.Drawing.Point(1252, 185)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(124, 27)
        Me.Button22.TabIndex = 5
        Me.Button22.Text = "Sfoglia..."
        Me.Button22.UseVisualStyleBackColor = True
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(456, 187)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.ReadOnly = True
        Me.TextBox50.Size = New System.Drawing.Size(790, 22)
        Me.TextBox50.TabIndex = 4
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(196, 190)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(254, 17)
        Me.Label57.TabIndex = 3
        Me.Label57.Text = "File esportato da Registratore di Cassa"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(1158, 798)
        Me.ProgressBar2.Maximum = 100000
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(395, 24)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.TabIndex = 602
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(456, 216)
        Me.ProgressBar1.Maximum = 100000
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(920, 24)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 601
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage12)
        Me.TabControl4.Controls.Add(Me.TabPage13)
        Me.TabControl4.Controls.Add(Me.TabPage14)
        Me.TabControl4.Location = New System.Drawing.Point(1158, 246)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(395, 453)
        Me.TabControl4.TabIndex = 600
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage12.Controls.Add(Me.TextBox51)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(387, 424)
        Me.TabPage12.TabIndex = 0
        Me.TabPage12.Text = "Documento Chiaro"
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = System.Drawing.Color.White
        Me.TextBox51.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox51.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox51.Location = New System.Drawing.Point(4, 6)
        Me.TextBox51.Multiline = True
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.ReadOnly = True
        Me.TextBox51.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox51.Size = New System.Drawing.Size(377, 412)
        Me.TextBox51.TabIndex = 597
        '
        'TabPage13
        '
        Me.TabPage13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage13.Controls.Add(Me.PictureBox85)
        Me.TabPage13.Controls.Add(Me.Button26)
        Me.TabPage13.Controls.Add(Me.TextBox53)
        Me.TabPage13.Location = New System.Drawing.Point(4, 25)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(387, 424)
        Me.TabPage13.TabIndex = 1
        Me.TabPage13.Text = "File XML"
        '
        'PictureBox85
        '
        Me.PictureBox85.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox85.Image = CType(resources.GetObject("PictureBox85.Image"), System.Drawing.Image)
        Me.PictureBox85.Location = New System.Drawing.Point(342, 378)
        Me.PictureBox85.Name = "PictureBox85"
        Me.PictureBox85.Size = New System.Drawing.Size(38, 40)
        Me.PictureBox85.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox85.TabIndex = 561
        Me.PictureBox85.TabStop = False
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(6, 378)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(330, 40)
        Me.Button26.TabIndex = 560
        Me.Button26.Text = "ESPORTA FILE <XML>"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'TextBox53
        '
        Me.TextBox53.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox53.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox53.Location = New System.Drawing.Point(6, 6)
        Me.TextBox53.Multiline = True
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.ReadOnly = True
        Me.TextBox53.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox53.Size = New System.Drawing.Size(375, 366)
        Me.TextBox53.TabIndex = 559
        Me.TextBox53.WordWrap = False
        '
        'TabPage14
        '
        Me.TabPage14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage14.Controls.Add(Me.Button68)
        Me.TabPage14.Controls.Add(Me.Button67)
        Me.TabPage14.Controls.Add(Me.PictureBox89)
        Me.TabPage14.Controls.Add(Me.PictureBox88)
        Me.TabPage14.Controls.Add(Me.ProgressBar7)
        Me.TabPage14.Controls.Add(Me.Panel20)
        Me.TabPage14.Location = New System.Drawing.Point(4, 25)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(387, 424)
        Me.TabPage14.TabIndex = 2
        Me.TabPage14.Text = "Richiesta Esito PDF"
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(16, 338)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(159, 57)
        Me.Button68.TabIndex = 604
        Me.Button68.Text = "Richiedi Tutti i CSV !"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Image = CType(resources.GetObject("Button67.Image"), System.Drawing.Image)
        Me.Button67.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button67.Location = New System.Drawing.Point(196, 338)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(161, 57)
        Me.Button67.TabIndex = 576
        Me.Button67.Text = "Scarica Tutti i PDF !"
        Me.Button67.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button67.UseVisualStyleBackColor = True
        '
        'PictureBox89
        '
        Me.PictureBox89.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox89.Image = CType(resources.GetObject("PictureBox89.Image"), System.Drawing.Image)
        Me.PictureBox89.Location = New System.Drawing.Point(355, 339)
        Me.PictureBox89.Name = "PictureBox89"
        Me.PictureBox89.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox89.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox89.TabIndex = 606
        Me.PictureBox89.TabStop = False
        '
        'PictureBox88
        '
        Me.PictureBox88.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox88.Image = CType(resources.GetObject("PictureBox88.Image"), System.Drawing.Image)
        Me.PictureBox88.Location = New System.Drawing.Point(173, 339)
        Me.PictureBox88.Name = "PictureBox88"
        Me.PictureBox88.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox88.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox88.TabIndex = 605
        Me.PictureBox88.TabStop = False
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(16, 401)
        Me.ProgressBar7.Maximum = 100000
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(352, 17)
        Me.ProgressBar7.Step = 1
        Me.ProgressBar7.TabIndex = 603
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel20.Controls.Add(Me.PictureBox87)
        Me.Panel20.Controls.Add(Me.PictureBox86)
        Me.Panel20.Controls.Add(Me.Button30)
        Me.Panel20.Controls.Add(Me.TextBox57)
        Me.Panel20.Controls.Add(Me.Label66)
        Me.Panel20.Controls.Add(Me.TextBox58)
        Me.Panel20.Controls.Add(Me.Label67)
    End Sub
#End Region
End Class
