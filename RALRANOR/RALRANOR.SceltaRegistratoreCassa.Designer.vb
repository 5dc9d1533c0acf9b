Imports System.Data.OleDb


Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RALRANOR))
        Me.PictureBox122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox122.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox122.Image = CType(resources.GetObject("PictureBox122.Image"), System.Drawing.Image)
        Me.PictureBox122.Location = New System.Drawing.Point(1382, 186)
        Me.PictureBox122.Name = "PictureBox122"
        Me.PictureBox122.Size = New System.Drawing.Size(167, 54)
        Me.PictureBox122.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox122.TabIndex = 636
        Me.PictureBox122.TabStop = False
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel32.Controls.Add(Me.Label106)
        Me.Panel32.Controls.Add(Me.Button31)
        Me.Panel32.Controls.Add(Me.ComboBox4)
        Me.Panel32.Controls.Add(Me.Button8)
        Me.Panel32.Controls.Add(Me.Button40)
        Me.Panel32.Controls.Add(Me.PictureBox8)
        Me.Panel32.Controls.Add(Me.Panel31)
        Me.Panel32.Controls.Add(Me.Panel23)
        Me.Panel32.Location = New System.Drawing.Point(8, 6)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(1541, 173)
        Me.Panel32.TabIndex = 625
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(1239, 142)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(47, 17)
        Me.Label106.TabIndex = 666
        Me.Label106.Text = "Cassa"
        '
        'Button31
        '
        Me.Button31.Image = CType(resources.GetObject("Button31.Image"), System.Drawing.Image)
        Me.Button31.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button31.Location = New System.Drawing.Point(1393, 88)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(139, 44)
        Me.Button31.TabIndex = 11
        Me.Button31.Text = "Memorizza"
        Me.Button31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button31.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(1292, 137)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(240, 24)
        Me.ComboBox4.TabIndex = 665
        '
        'Button8
        '
        Me.Button8.Image = CType(resources.GetObject("Button8.Image"), System.Drawing.Image)
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(1393, 46)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(139, 36)
        Me.Button8.TabIndex = 664
        Me.Button8.Text = "Altra Cassa..."
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Image = CType(resources.GetObject("Button40.Image"), System.Drawing.Image)
        Me.Button40.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button40.Location = New System.Drawing.Point(1393, 3)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(139, 38)
        Me.Button40.TabIndex = 31
        Me.Button40.Text = "Istruzioni..."
        Me.Button40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button40.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.White
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(1242, 3)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(145, 129)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 0
        Me.PictureBox8.TabStop = False
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.Label56)
        Me.Panel31.Controls.Add(Me.Label58)
        Me.Panel31.Location = New System.Drawing.Point(1452, 17)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(80, 96)
        Me.Panel31.TabIndex = 32
        Me.Panel31.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(17, 8)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(669, 15)
        Me.Label56.TabIndex = 1
        Me.Label56.Text = "Questa funzione permette l'invio rapido degli scontrini con codice fiscale emessi " & _
    "dal reggistratore di cassa RCH Touch Me"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(17, 36)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(625, 60)
        Me.Label58.TabIndex = 6
        Me.Label58.Text = resources.GetString("Label58.Text")
        '
        'Panel23
        '
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel23.Controls.Add(Me.PictureBox124)
        Me.Panel23.Controls.Add(Me.RadioButton99)
        Me.Panel23.Controls.Add(Me.RadioButton98)
        Me.Panel23.Controls.Add(Me.PictureBox120)
        Me.Panel23.Controls.Add(Me.RadioButton97)
        Me.Panel23.Controls.Add(Me.PictureBox119)
        Me.Panel23.Controls.Add(Me.RadioButton96)
        Me.Panel23.Controls.Add(Me.PictureBox117)
        Me.Panel23.Controls.Add(Me.RadioButton95)
        Me.Panel23.Controls.Add(Me.PictureBox116)
        Me.Panel23.Controls.Add(Me.PictureBox115)
        Me.Panel23.Controls.Add(Me.RadioButton94)
        Me.Panel23.Controls.Add(Me.RadioButton93)
        Me.Panel23.Controls.Add(Me.PictureBox113)
        Me.Panel23.Controls.Add(Me.RadioButton92)
        Me.Panel23.Controls.Add(Me.PictureBox112)
        Me.Panel23.Controls.Add(Me.RadioButton91)
        Me.Panel23.Controls.Add(Me.PictureBox111)
        Me.Panel23.Controls.Add(Me.PictureBox110)
        Me.Panel23.Controls.Add(Me.RadioButton90)
        Me.Panel23.Controls.Add(Me.PictureBox107)
        Me.Panel23.Controls.Add(Me.RadioButton89)
        Me.Panel23.Controls.Add(Me.RadioButton88)
        Me.Panel23.Controls.Add(Me.PictureBox106)
        Me.Panel23.Controls.Add(Me.RadioButton87)
        Me.Panel23.Controls.Add(Me.PictureBox105)
        Me.Panel23.Controls.Add(Me.RadioButton86)
        Me.Panel23.Controls.Add(Me.PictureBox104)
        Me.Panel23.Controls.Add(Me.RadioButton85)
        Me.Panel23.Controls.Add(Me.PictureBox103)
        Me.Panel23.Controls.Add(Me.PictureBox102)
        Me.Panel23.Controls.Add(Me.RadioButton84)
        Me.Panel23.Controls.Add(Me.RadioButton83)
        Me.Panel23.Controls.Add(Me.PictureBox101)
        Me.Panel23.Controls.Add(Me.PictureBox100)
        Me.Panel23.Controls.Add(Me.RadioButton82)
        Me.Panel23.Controls.Add(Me.RadioButton81)
        Me.Panel23.Controls.Add(Me.PictureBox99)
        Me.Panel23.Controls.Add(Me.RadioButton80)
        Me.Panel23.Controls.Add(Me.PictureBox98)
        Me.Panel23.Controls.Add(Me.RadioButton79)
        Me.Panel23.Controls.Add(Me.PictureBox97)
        Me.Panel23.Controls.Add(Me.Button69)
        Me.Panel23.Controls.Add(Me.PictureBox96)
        Me.Panel23.Controls.Add(Me.PictureBox95)
        Me.Panel23.Controls.Add(Me.RadioButton67)
        Me.Panel23.Controls.Add(Me.PictureBox94)
        Me.Panel23.Controls.Add(Me.RadioButton66)
        Me.Panel23.Controls.Add(Me.PictureBox93)
        Me.Panel23.Controls.Add(Me.RadioButton65)
        Me.Panel23.Controls.Add(Me.RadioButton64)
        Me.Panel23.Controls.Add(Me.PictureBox92)
        Me.Panel23.Controls.Add(Me.RadioButton63)
        Me.Panel23.Controls.Add(Me.PictureBox91)
        Me.Panel23.Controls.Add(Me.RadioButton62)
        Me.Panel23.Controls.Add(Me.PictureBox90)
        Me.Panel23.Controls.Add(Me.RadioButton61)
        Me.Panel23.Controls.Add(Me.PictureBox84)
        Me.Panel23.Controls.Add(Me.PictureBox83)
        Me.Panel23.Controls.Add(Me.RadioButton60)
        Me.Panel23.Controls.Add(Me.RadioButton59)
        Me.Panel23.Controls.Add(Me.PictureBox82)
        Me.Panel23.Controls.Add(Me.RadioButton57)
        Me.Panel23.Controls.Add(Me.PictureBox81)
        Me.Panel23.Controls.Add(Me.RadioButton52)
        Me.Panel23.Controls.Add(Me.PictureBox78)
        Me.Panel23.Controls.Add(Me.RadioButton51)
        Me.Panel23.Controls.Add(Me.PictureBox76)
        Me.Panel23.Controls.Add(Me.RadioButton50)
        Me.Panel23.Controls.Add(Me.PictureBox75)
        Me.Panel23.Controls.Add(Me.RadioButton49)
        Me.Panel23.Controls.Add(Me.PictureBox74)
        Me.Panel23.Controls.Add(Me.RadioButton48)
        Me.Panel23.Controls.Add(Me.PictureBox60)
        Me.Panel23.Controls.Add(Me.RadioButton42)
        Me.Panel23.Controls.Add(Me.PictureBox35)
        Me.Panel23.Controls.Add(Me.RadioButton41)
        Me.Panel23.Controls.Add(Me.PictureBox34)
        Me.Panel23.Controls.Add(Me.RadioButton40)
        Me.Panel23.Controls.Add(Me.PictureBox33)
        Me.Panel23.Controls.Add(Me.PictureBox32)
        Me.Panel23.Controls.Add(Me.RadioButton39)
        Me.Panel23.Controls.Add(Me.RadioButton38)
        Me.Panel23.Controls.Add(Me.PictureBox31)
        Me.Panel23.Controls.Add(Me.PictureBox30)
        Me.Panel23.Controls.Add(Me.RadioButton37)
        Me.Panel23.Controls.Add(Me.RadioButton36)
        Me.Panel23.Controls.Add(Me.PictureBox29)
        Me.Panel23.Controls.Add(Me.RadioButton35)
        Me.Panel23.Controls.Add(Me.PictureBox28)
        Me.Panel23.Controls.Add(Me.RadioButton34)
        Me.Panel23.Controls.Add(Me.PictureBox27)
        Me.Panel23.Controls.Add(Me.RadioButton33)
        Me.Panel23.Controls.Add(Me.PictureBox26)
        Me.Panel23.Controls.Add(Me.RadioButton32)
        Me.Panel23.Controls.Add(Me.RadioButton27)
        Me.Panel23.Controls.Add(Me.RadioButton31)
        Me.Panel23.Controls.Add(Me.PictureBox23)
        Me.Panel23.Controls.Add(Me.PictureBox16)
        Me.Panel23.Controls.Add(Me.PictureBox25)
        Me.Panel23.Controls.Add(Me.CheckBox18)
        Me.Panel23.Controls.Add(Me.PictureBox22)
        Me.Panel23.Controls.Add(Me.PictureBox19)
        Me.Panel23.Controls.Add(Me.RadioButton30)
        Me.Panel23.Controls.Add(Me.RadioButton26)
        Me.Panel23.Controls.Add(Me.PictureBox21)
        Me.Panel23.Controls.Add(Me.RadioButton29)
        Me.Panel23.Controls.Add(Me.PictureBox15)
        Me.Panel23.Controls.Add(Me.RadioButton25)
        Me.Panel23.Controls.Add(Me.RadioButton15)
        Me.Panel23.Controls.Add(Me.RadioButton16)
        Me.Panel23.Controls.Add(Me.PictureBox17)
        Me.Panel23.Controls.Add(Me.PictureBox12)
        Me.Panel23.Controls.Add(Me.RadioButton28)
        Me.Panel23.Controls.Add(Me.PictureBox11)
        Me.Panel23.Controls.Add(Me.RadioButton21)
        Me.Panel23.Controls.Add(Me.PictureBox18)
        Me.Panel23.Controls.Add(Me.PictureBox10)
        Me.Panel23.Controls.Add(Me.RadioButton20)
        Me.Panel23.Controls.Add(Me.RadioButton24)
        Me.Panel23.Controls.Add(Me.PictureBox20)
        Me.Panel23.Location = New System.Drawing.Point(3, 3)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1233, 457)
        Me.Panel23.TabIndex = 29
        '
        'PictureBox124
        '
        Me.PictureBox124.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox124.Image = CType(resources.GetObject("PictureBox124.Image"), System.Drawing.Image)
        Me.PictureBox124.Location = New System.Drawing.Point(1147, 164)
        Me.PictureBox124.Name = "PictureBox124"
        Me.PictureBox124.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox124.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox124.TabIndex = 736
        Me.PictureBox124.TabStop = False
        '
        'RadioButton99
        '
        Me.RadioButton99.AutoSize = True
        Me.RadioButton99.Location = New System.Drawing.Point(985, 165)
        Me.RadioButton99.Name = "RadioButton99"
        Me.RadioButton99.Size = New System.Drawing.Size(156, 21)
        Me.RadioButton99.TabIndex = 737
        Me.RadioButton99.Text = "Custom Big 3 Touch"
        Me.RadioButton99.UseVisualStyleBackColor = True
        '
        'RadioButton98
        '
        Me.RadioButton98.AutoSize = True
        Me.RadioButton98.Location = New System.Drawing.Point(225, 69)
        Me.RadioButton98.Name = "RadioButton98"
        Me.RadioButton98.Size = New System.Drawing.Size(103, 21)
        Me.RadioButton98.TabIndex = 735
        Me.RadioButton98.Text = "RCH Print F"
        Me.RadioButton98.UseVisualStyleBackColor = True
        '
        'PictureBox120
        '
        Me.PictureBox120.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox120.Image = CType(resources.GetObject("PictureBox120.Image"), System.Drawing.Image)
        Me.PictureBox120.Location = New System.Drawing.Point(391, 69)
        Me.PictureBox120.Name = "PictureBox120"
        Me.PictureBox120.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox120.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox120.TabIndex = 734
        Me.PictureBox120.TabStop = False
        '
        'RadioButton97
        '
        Me.RadioButton97.AutoSize = True
        Me.RadioButton97.Location = New System.Drawing.Point(8, 194)
        Me.RadioButton97.Name = "RadioButton97"
        Me.RadioButton97.Size = New System.Drawing.Size(97, 21)
        Me.RadioButton97.TabIndex = 733
        Me.RadioButton97.Text = "Ditron IT-X"
        Me.RadioButton97.UseVisualStyleBackColor = True
        '
        'PictureBox119
        '
        Me.PictureBox119.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox119.Image = CType(resources.GetObject("PictureBox119.Image"), System.Drawing.Image)
        Me.PictureBox119.Location = New System.Drawing.Point(156, 194)
        Me.PictureBox119.Name = "PictureBox119"
        Me.PictureBox119.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox119.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox119.TabIndex = 732
        Me.PictureBox119.TabStop = False
        '
        'RadioButton96
        '
        Me.RadioButton96.AutoSize = True
        Me.RadioButton96.Location = New System.Drawing.Point(8, 164)
        Me.RadioButton96.Name = "RadioButton96"
        Me.RadioButton96.Size = New System.Drawing.Size(130, 21)
        Me.RadioButton96.TabIndex = 731
        Me.RadioButton96.Text = "DCASH Plus wifi"
        Me.RadioButton96.UseVisualStyleBackColor = True
        '
        'PictureBox117
        '
        Me.PictureBox117.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox117.Image = CType(resources.GetObject("PictureBox117.Image"), System.Drawing.Image)
        Me.PictureBox117.Location = New System.Drawing.Point(156, 164)
        Me.PictureBox117.Name = "PictureBox117"
        Me.PictureBox117.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox117.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox117.TabIndex = 730
        Me.PictureBox117.TabStop = False
        '
        'RadioButton95
        '
        Me.RadioButton95.AutoSize = True
        Me.RadioButton95.Location = New System.Drawing.Point(8, 259)
        Me.RadioButton95.Name = "RadioButton95"
        Me.RadioButton95.Size = New System.Drawing.Size(119, 21)
        Me.RadioButton95.TabIndex = 729
        Me.RadioButton95.Text = "Ital Retail Nice"
        Me.RadioButton95.UseVisualStyleBackColor = True
        '
        'PictureBox116
        '
        Me.PictureBox116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox116.Image = CType(resources.GetObject("PictureBox116.Image"), System.Drawing.Image)
        Me.PictureBox116.Location = New System.Drawing.Point(156, 258)
        Me.PictureBox116.Name = "PictureBox116"
        Me.PictureBox116.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox116.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox116.TabIndex = 728
        Me.PictureBox116.TabStop = False
        '
        'PictureBox115
        '
        Me.PictureBox115.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox115.Image = CType(resources.GetObject("PictureBox115.Image"), System.Drawing.Image)
        Me.PictureBox115.Location = New System.Drawing.Point(906, 376)
        Me.PictureBox115.Name = "PictureBox115"
        Me.PictureBox115.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox115.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox115.TabIndex = 726
        Me.PictureBox115.TabStop = False
        '
        'RadioButton94
        '
        Me.RadioButton94.AutoSize = True
        Me.RadioButton94.Location = New System.Drawing.Point(736, 377)
        Me.RadioButton94.Name = "RadioButton94"
        Me.RadioButton94.Size = New System.Drawing.Size(163, 21)
        Me.RadioButton94.TabIndex = 727
        Me.RadioButton94.Text = "DTR DCASH RT Plus"
        Me.RadioButton94.UseVisualStyleBackColor = True
        '
        'RadioButton93
        '
        Me.RadioButton93.AutoSize = True
        Me.RadioButton93.Location = New System.Drawing.Point(470, 165)
        Me.RadioButton93.Name = "RadioButton93"
        Me.RadioButton93.Size = New System.Drawing.Size(166, 21)
        Me.RadioButton93.TabIndex = 725
        Me.RadioButton93.Text = "Olivetti Form 200 plus"
        Me.RadioButton93.UseVisualStyleBackColor = True
        '
        'PictureBox113
        '
        Me.PictureBox113.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox113.Image = CType(resources.GetObject("PictureBox113.Image"), System.Drawing.Image)
        Me.PictureBox113.Location = New System.Drawing.Point(647, 162)
        Me.PictureBox113.Name = "PictureBox113"
        Me.PictureBox113.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox113.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox113.TabIndex = 724
        Me.PictureBox113.TabStop = False
        '
        'RadioButton92
        '
        Me.RadioButton92.AutoSize = True
        Me.RadioButton92.Location = New System.Drawing.Point(225, 378)
        Me.RadioButton92.Name = "RadioButton92"
        Me.RadioButton92.Size = New System.Drawing.Size(124, 21)
        Me.RadioButton92.TabIndex = 723
        Me.RadioButton92.Text = "Micrelec Helios"
        Me.RadioButton92.UseVisualStyleBackColor = True
        '
        'PictureBox112
        '
        Me.PictureBox112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox112.Image = CType(resources.GetObject("PictureBox112.Image"), System.Drawing.Image)
        Me.PictureBox112.Location = New System.Drawing.Point(391, 378)
        Me.PictureBox112.Name = "PictureBox112"
        Me.PictureBox112.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox112.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox112.TabIndex = 722
        Me.PictureBox112.TabStop = False
        '
        'RadioButton91
        '
        Me.RadioButton91.AutoSize = True
        Me.RadioButton91.Location = New System.Drawing.Point(225, 347)
        Me.RadioButton91.Name = "RadioButton91"
        Me.RadioButton91.Size = New System.Drawing.Size(142, 21)
        Me.RadioButton91.TabIndex = 721
        Me.RadioButton91.Text = "Micrelec EDOPlus"
        Me.RadioButton91.UseVisualStyleBackColor = True
        '
        'PictureBox111
        '
        Me.PictureBox111.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox111.Image = CType(resources.GetObject("PictureBox111.Image"), System.Drawing.Image)
        Me.PictureBox111.Location = New System.Drawing.Point(391, 346)
        Me.PictureBox111.Name = "PictureBox111"
        Me.PictureBox111.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox111.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox111.TabIndex = 720
        Me.PictureBox111.TabStop = False
        '
        'PictureBox110
        '
        Me.PictureBox110.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox110.Image = CType(resources.GetObject("PictureBox110.Image"), System.Drawing.Image)
        Me.PictureBox110.Location = New System.Drawing.Point(906, 346)
        Me.PictureBox110.Name = "PictureBox110"
        Me.PictureBox110.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox110.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox110.TabIndex = 718
        Me.PictureBox110.TabStop = False
        '
        'RadioButton90
        '
        Me.RadioButton90.AutoSize = True
        Me.RadioButton90.Location = New System.Drawing.Point(736, 347)
        Me.RadioButton90.Name = "RadioButton90"
        Me.RadioButton90.Size = New System.Drawing.Size(124, 21)
        Me.RadioButton90.TabIndex = 719
        Me.RadioButton90.Text = "CK SCAH MAXI"
        Me.RadioButton90.UseVisualStyleBackColor = True
        '
        'PictureBox107
        '
        Me.PictureBox107.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox107.Image = CType(resources.GetObject("PictureBox107.Image"), System.Drawing.Image)
        Me.PictureBox107.Location = New System.Drawing.Point(1147, 104)
        Me.PictureBox107.Name = "PictureBox107"
        Me.PictureBox107.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox107.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox107.TabIndex = 716
        Me.PictureBox107.TabStop = False
        '
        'RadioButton89
        '
        Me.RadioButton89.AutoSize = True
        Me.RadioButton89.Location = New System.Drawing.Point(985, 105)
        Me.RadioButton89.Name = "RadioButton89"
        Me.RadioButton89.Size = New System.Drawing.Size(91, 21)
        Me.RadioButton89.TabIndex = 717
        Me.RadioButton89.Text = "Spot MCT"
        Me.RadioButton89.UseVisualStyleBackColor = True
        '
        'RadioButton88
        '
        Me.RadioButton88.AutoSize = True
        Me.RadioButton88.Location = New System.Drawing.Point(470, 376)
        Me.RadioButton88.Name = "RadioButton88"
        Me.RadioButton88.Size = New System.Drawing.Size(86, 21)
        Me.RadioButton88.TabIndex = 715
        Me.RadioButton88.Text = "Edit EPM"
        Me.RadioButton88.UseVisualStyleBackColor = True
        '
        'PictureBox106
        '
        Me.PictureBox106.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox106.Image = CType(resources.GetObject("PictureBox106.Image"), System.Drawing.Image)
        Me.PictureBox106.Location = New System.Drawing.Point(647, 376)
        Me.PictureBox106.Name = "PictureBox106"
        Me.PictureBox106.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox106.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox106.TabIndex = 714
        Me.PictureBox106.TabStop = False
        '
        'RadioButton87
        '
        Me.RadioButton87.AutoSize = True
        Me.RadioButton87.Location = New System.Drawing.Point(470, 345)
        Me.RadioButton87.Name = "RadioButton87"
        Me.RadioButton87.Size = New System.Drawing.Size(131, 21)
        Me.RadioButton87.TabIndex = 713
        Me.RadioButton87.Text = "Ital Retail Touch"
        Me.RadioButton87.UseVisualStyleBackColor = True
        '
        'PictureBox105
        '
        Me.PictureBox105.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox105.Image = CType(resources.GetObject("PictureBox105.Image"), System.Drawing.Image)
        Me.PictureBox105.Location = New System.Drawing.Point(647, 345)
        Me.PictureBox105.Name = "PictureBox105"
        Me.PictureBox105.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox105.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox105.TabIndex = 712
        Me.PictureBox105.TabStop = False
        '
        'RadioButton86
        '
        Me.RadioButton86.AutoSize = True
        Me.RadioButton86.Location = New System.Drawing.Point(985, 374)
        Me.RadioButton86.Name = "RadioButton86"
        Me.RadioButton86.Size = New System.Drawing.Size(101, 21)
        Me.RadioButton86.TabIndex = 711
        Me.RadioButton86.Text = "Ditron Ideal"
        Me.RadioButton86.UseVisualStyleBackColor = True
        '
        'PictureBox104
        '
        Me.PictureBox104.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox104.Image = CType(resources.GetObject("PictureBox104.Image"), System.Drawing.Image)
        Me.PictureBox104.Location = New System.Drawing.Point(1147, 372)
        Me.PictureBox104.Name = "PictureBox104"
        Me.PictureBox104.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox104.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox104.TabIndex = 710
        Me.PictureBox104.TabStop = False
        '
        'RadioButton85
        '
        Me.RadioButton85.AutoSize = True
        Me.RadioButton85.Location = New System.Drawing.Point(225, 41)
        Me.RadioButton85.Name = "RadioButton85"
        Me.RadioButton85.Size = New System.Drawing.Size(100, 21)
        Me.RadioButton85.TabIndex = 709
        Me.RadioButton85.Text = "RCH ASSO"
        Me.RadioButton85.UseVisualStyleBackColor = True
        '
        'PictureBox103
        '
        Me.PictureBox103.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox103.Image = CType(resources.GetObject("PictureBox103.Image"), System.Drawing.Image)
        Me.PictureBox103.Location = New System.Drawing.Point(391, 41)
        Me.PictureBox103.Name = "PictureBox103"
        Me.PictureBox103.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox103.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox103.TabIndex = 708
        Me.PictureBox103.TabStop = False
        '
        'PictureBox102
        '
        Me.PictureBox102.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox102.Image = CType(resources.GetObject("PictureBox102.Image"), System.Drawing.Image)
        Me.PictureBox102.Location = New System.Drawing.Point(1147, 224)
        Me.PictureBox102.Name = "PictureBox102"
        Me.PictureBox102.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox102.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox102.TabIndex = 706
        Me.PictureBox102.TabStop = False
        '
        'RadioButton84
        '
        Me.RadioButton84.AutoSize = True
        Me.RadioButton84.Location = New System.Drawing.Point(985, 225)
        Me.RadioButton84.Name = "RadioButton84"
        Me.RadioButton84.Size = New System.Drawing.Size(131, 21)
        Me.RadioButton84.TabIndex = 707
        Me.RadioButton84.Text = "Custom Big Plus"
        Me.RadioButton84.UseVisualStyleBackColor = True
        '
        'RadioButton83
        '
        Me.RadioButton83.AutoSize = True
        Me.RadioButton83.Location = New System.Drawing.Point(470, 315)
        Me.RadioButton83.Name = "RadioButton83"
        Me.RadioButton83.Size = New System.Drawing.Size(106, 21)
        Me.RadioButton83.TabIndex = 705
        Me.RadioButton83.Text = "Emotiq Nota"
        Me.RadioButton83.UseVisualStyleBackColor = True
        '
        'PictureBox101
        '
        Me.PictureBox101.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox101.Image = CType(resources.GetObject("PictureBox101.Image"), System.Drawing.Image)
        Me.PictureBox101.Location = New System.Drawing.Point(647, 315)
        Me.PictureBox101.Name = "PictureBox101"
        Me.PictureBox101.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox101.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox101.TabIndex = 704
        Me.PictureBox101.TabStop = False
        '
        'PictureBox100
        '
        Me.PictureBox100.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox100.Image = CType(resources.GetObject("PictureBox100.Image"), System.Drawing.Image)
        Me.PictureBox100.Location = New System.Drawing.Point(906, 316)
        Me.PictureBox100.Name = "PictureBox100"
        Me.PictureBox100.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox100.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox100.TabIndex = 702
        Me.PictureBox100.TabStop = False
        '
        'RadioButton82
        '
        Me.RadioButton82.AutoSize = True
        Me.RadioButton82.Location = New System.Drawing.Point(736, 317)
        Me.RadioButton82.Name = "RadioButton82"
        Me.RadioButton82.Size = New System.Drawing.Size(131, 21)
        Me.RadioButton82.TabIndex = 703
        Me.RadioButton82.Text = "Ditron Touch EJ"
        Me.RadioButton82.UseVisualStyleBackColor = True
        '
        'RadioButton81
        '
        Me.RadioButton81.AutoSize = True
        Me.RadioButton81.Location = New System.Drawing.Point(736, 195)
        Me.RadioButton81.Name = "RadioButton81"
        Me.RadioButton81.Size = New System.Drawing.Size(114, 21)
        Me.RadioButton81.TabIndex = 701
        Me.RadioButton81.Text = "Ditron RS400"
        Me.RadioButton81.UseVisualStyleBackColor = True
        '
        'PictureBox99
        '
        Me.PictureBox99.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox99.Image = CType(resources.GetObject("PictureBox99.Image"), System.Drawing.Image)
        Me.PictureBox99.Location = New System.Drawing.Point(906, 194)
        Me.PictureBox99.Name = "PictureBox99"
        Me.PictureBox99.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox99.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox99.TabIndex = 700
        Me.PictureBox99.TabStop = False
        '
        'RadioButton80
        '
        Me.RadioButton80.AutoSize = True
        Me.RadioButton80.Location = New System.Drawing.Point(225, 129)
        Me.RadioButton80.Name = "RadioButton80"
        Me.RadioButton80.Size = New System.Drawing.Size(118, 21)
        Me.RadioButton80.TabIndex = 699
        Me.RadioButton80.Text = "Honda RCH R"
        Me.RadioButton80.UseVisualStyleBackColor = True
        '
        'PictureBox98
        '
        Me.PictureBox98.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox98.Image = CType(resources.GetObject("PictureBox98.Image"), System.Drawing.Image)
        Me.PictureBox98.Location = New System.Drawing.Point(391, 129)
        Me.PictureBox98.Name = "PictureBox98"
        Me.PictureBox98.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox98.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox98.TabIndex = 698
        Me.PictureBox98.TabStop = False
        '
        'RadioButton79
        '
        Me.RadioButton79.AutoSize = True
        Me.RadioButton79.Location = New System.Drawing.Point(985, 344)
        Me.RadioButton79.Name = "RadioButton79"
        Me.RadioButton79.Size = New System.Drawing.Size(109, 21)
        Me.RadioButton79.TabIndex = 697
        Me.RadioButton79.Text = "Custom MAX"
        Me.RadioButton79.UseVisualStyleBackColor = True
        '
        'PictureBox97
        '
        Me.PictureBox97.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox97.Image = CType(resources.GetObject("PictureBox97.Image"), System.Drawing.Image)
        Me.PictureBox97.Location = New System.Drawing.Point(1147, 342)
        Me.PictureBox97.Name = "PictureBox97"
        Me.PictureBox97.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox97.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox97.TabIndex = 696
        Me.PictureBox97.TabStop = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.Blue
        Me.Button69.BackgroundImage = CType(resources.GetObject("Button69.BackgroundImage"), System.Drawing.Image)
        Me.Button69.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button69.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button69.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button69.ForeColor = System.Drawing.Color.White
        Me.Button69.Location = New System.Drawing.Point(12, 12)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(168, 42)
        Me.Button69.TabIndex = 636
        Me.Button69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button69.UseVisualStyleBackColor = False
        '
        'PictureBox96
        '
        Me.PictureBox96.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox96.Image = CType(resources.GetObject("PictureBox96.Image"), System.Drawing.Image)
        Me.PictureBox96.Location = New System.Drawing.Point(186, 69)
        Me.PictureBox96.Name = "PictureBox96"
        Me.PictureBox96.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox96.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox96.TabIndex = 627
        Me.PictureBox96.TabStop = False
        '
        'PictureBox95
        '
        Me.PictureBox95.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox95.Image = CType(resources.GetObject("PictureBox95.Image"), System.Drawing.Image)
        Me.PictureBox95.Location = New System.Drawing.Point(906, 286)
        Me.PictureBox95.Name = "PictureBox95"
        Me.PictureBox95.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox95.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox95.TabIndex = 694
        Me.PictureBox95.TabStop = False
        '
        'RadioButton67
        '
        Me.RadioButton67.AutoSize = True
        Me.RadioButton67.Location = New System.Drawing.Point(736, 287)
        Me.RadioButton67.Name = "RadioButton67"
        Me.RadioButton67.Size = New System.Drawing.Size(154, 21)
        Me.RadioButton67.TabIndex = 695
        Me.RadioButton67.Text = "Ditron MikroPOS EJ"
        Me.RadioButton67.UseVisualStyleBackColor = True
        '
        'PictureBox94
        '
        Me.PictureBox94.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox94.Image = CType(resources.GetObject("PictureBox94.Image"), System.Drawing.Image)
        Me.PictureBox94.Location = New System.Drawing.Point(906, 256)
        Me.PictureBox94.Name = "PictureBox94"
        Me.PictureBox94.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox94.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox94.TabIndex = 692
        Me.PictureBox94.TabStop = False
        '
        'RadioButton66
        '
        Me.RadioButton66.AutoSize = True
        Me.RadioButton66.Location = New System.Drawing.Point(736, 257)
        Me.RadioButton66.Name = "RadioButton66"
        Me.RadioButton66.Size = New System.Drawing.Size(148, 21)
        Me.RadioButton66.TabIndex = 693
        Me.RadioButton66.Text = "Ditron Graphics EJ"
        Me.RadioButton66.UseVisualStyleBackColor = True
        '
        'PictureBox93
        '
        Me.PictureBox93.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox93.Image = CType(resources.GetObject("PictureBox93.Image"), System.Drawing.Image)
        Me.PictureBox93.Location = New System.Drawing.Point(906, 226)
        Me.PictureBox93.Name = "PictureBox93"
        Me.PictureBox93.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox93.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox93.TabIndex = 690
        Me.PictureBox93.TabStop = False
        '
        'RadioButton65
        '
        Me.RadioButton65.AutoSize = True
        Me.RadioButton65.Location = New System.Drawing.Point(736, 227)
        Me.RadioButton65.Name = "RadioButton65"
        Me.RadioButton65.Size = New System.Drawing.Size(112, 21)
        Me.RadioButton65.TabIndex = 691
        Me.RadioButton65.Text = "Ditron FP600"
        Me.RadioButton65.UseVisualStyleBackColor = True
        '
        'RadioButton64
        '
        Me.RadioButton64.AutoSize = True
        Me.RadioButton64.Location = New System.Drawing.Point(736, 134)
        Me.RadioButton64.Name = "RadioButton64"
        Me.RadioButton64.Size = New System.Drawing.Size(148, 21)
        Me.RadioButton64.TabIndex = 689
        Me.RadioButton64.Text = "Ditron Progress EJ"
        Me.RadioButton64.UseVisualStyleBackColor = True
        '
        'PictureBox92
        '
        Me.PictureBox92.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox92.Image = CType(resources.GetObject("PictureBox92.Image"), System.Drawing.Image)
        Me.PictureBox92.Location = New System.Drawing.Point(906, 133)
        Me.PictureBox92.Name = "PictureBox92"
        Me.PictureBox92.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox92.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox92.TabIndex = 688
        Me.PictureBox92.TabStop = False
        '
        'RadioButton63
        '
        Me.RadioButton63.AutoSize = True
        Me.RadioButton63.Location = New System.Drawing.Point(225, 315)
        Me.RadioButton63.Name = "RadioButton63"
        Me.RadioButton63.Size = New System.Drawing.Size(123, 21)
        Me.RadioButton63.TabIndex = 687
        Me.RadioButton63.Text = "Micrelec Hydra"
        Me.RadioButton63.UseVisualStyleBackColor = True
        '
        'PictureBox91
        '
        Me.PictureBox91.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox91.Image = CType(resources.GetObject("PictureBox91.Image"), System.Drawing.Image)
        Me.PictureBox91.Location = New System.Drawing.Point(391, 314)
        Me.PictureBox91.Name = "PictureBox91"
        Me.PictureBox91.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox91.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox91.TabIndex = 686
        Me.PictureBox91.TabStop = False
        '
        'RadioButton62
        '
        Me.RadioButton62.AutoSize = True
        Me.RadioButton62.Location = New System.Drawing.Point(470, 257)
        Me.RadioButton62.Name = "RadioButton62"
        Me.RadioButton62.Size = New System.Drawing.Size(122, 21)
        Me.RadioButton62.TabIndex = 685
        Me.RadioButton62.Text = "Texas 3i Retail"
        Me.RadioButton62.UseVisualStyleBackColor = True
        '
        'PictureBox90
        '
        Me.PictureBox90.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox90.Image = CType(resources.GetObject("PictureBox90.Image"), System.Drawing.Image)
        Me.PictureBox90.Location = New System.Drawing.Point(647, 255)
        Me.PictureBox90.Name = "PictureBox90"
        Me.PictureBox90.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox90.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox90.TabIndex = 684
        Me.PictureBox90.TabStop = False
        '
        'RadioButton61
        '
        Me.RadioButton61.AutoSize = True
        Me.RadioButton61.Location = New System.Drawing.Point(225, 285)
        Me.RadioButton61.Name = "RadioButton61"
        Me.RadioButton61.Size = New System.Drawing.Size(123, 21)
        Me.RadioButton61.TabIndex = 683
        Me.RadioButton61.Text = "Micrelec Mi310"
        Me.RadioButton61.UseVisualStyleBackColor = True
        '
        'PictureBox84
        '
        Me.PictureBox84.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox84.Image = CType(resources.GetObject("PictureBox84.Image"), System.Drawing.Image)
        Me.PictureBox84.Location = New System.Drawing.Point(391, 284)
        Me.PictureBox84.Name = "PictureBox84"
        Me.PictureBox84.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox84.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox84.TabIndex = 682
        Me.PictureBox84.TabStop = False
        '
        'PictureBox83
        '
        Me.PictureBox83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox83.Image = CType(resources.GetObject("PictureBox83.Image"), System.Drawing.Image)
        Me.PictureBox83.Location = New System.Drawing.Point(1147, 74)
        Me.PictureBox83.Name = "PictureBox83"
        Me.PictureBox83.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox83.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox83.TabIndex = 680
        Me.PictureBox83.TabStop = False
        '
        'RadioButton60
        '
        Me.RadioButton60.AutoSize = True
        Me.RadioButton60.Location = New System.Drawing.Point(985, 75)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.Size = New System.Drawing.Size(137, 21)
        Me.RadioButton60.TabIndex = 681
        Me.RadioButton60.Text = "MCT Over Touch"
        Me.RadioButton60.UseVisualStyleBackColor = True
        '
        'RadioButton59
        '
        Me.RadioButton59.AutoSize = True
        Me.RadioButton59.Location = New System.Drawing.Point(985, 283)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.Size = New System.Drawing.Size(104, 21)
        Me.RadioButton59.TabIndex = 679
        Me.RadioButton59.Text = "Miami ecr 3i"
        Me.RadioButton59.UseVisualStyleBackColor = True
        '
        'PictureBox82
        '
        Me.PictureBox82.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox82.Image = CType(resources.GetObject("PictureBox82.Image"), System.Drawing.Image)
        Me.PictureBox82.Location = New System.Drawing.Point(1147, 283)
        Me.PictureBox82.Name = "PictureBox82"
        Me.PictureBox82.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox82.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox82.TabIndex = 678
        Me.PictureBox82.TabStop = False
        '
        'RadioButton57
        '
        Me.RadioButton57.AutoSize = True
        Me.RadioButton57.Location = New System.Drawing.Point(470, 285)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.Size = New System.Drawing.Size(90, 21)
        Me.RadioButton57.TabIndex = 677
        Me.RadioButton57.Text = "RCH TILL"
        Me.RadioButton57.UseVisualStyleBackColor = True
        '
        'PictureBox81
        '
        Me.PictureBox81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox81.Image = CType(resources.GetObject("PictureBox81.Image"), System.Drawing.Image)
        Me.PictureBox81.Location = New System.Drawing.Point(647, 285)
        Me.PictureBox81.Name = "PictureBox81"
        Me.PictureBox81.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox81.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox81.TabIndex = 676
        Me.PictureBox81.TabStop = False
        '
        'RadioButton52
        '
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(225, 254)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.Size = New System.Drawing.Size(120, 21)
        Me.RadioButton52.TabIndex = 675
        Me.RadioButton52.Text = "Micrelec M110"
        Me.RadioButton52.UseVisualStyleBackColor = True
        '
        'PictureBox78
        '
        Me.PictureBox78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox78.Image = CType(resources.GetObject("PictureBox78.Image"), System.Drawing.Image)
        Me.PictureBox78.Location = New System.Drawing.Point(391, 254)
        Me.PictureBox78.Name = "PictureBox78"
        Me.PictureBox78.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox78.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox78.TabIndex = 674
        Me.PictureBox78.TabStop = False
        '
        'RadioButton51
        '
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(985, 134)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.Size = New System.Drawing.Size(100, 21)
        Me.RadioButton51.TabIndex = 671
        Me.RadioButton51.Text = "RCH Globe"
        Me.RadioButton51.UseVisualStyleBackColor = True
        '
        'PictureBox76
        '
        Me.PictureBox76.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox76.Image = CType(resources.GetObject("PictureBox76.Image"), System.Drawing.Image)
        Me.PictureBox76.Location = New System.Drawing.Point(1147, 134)
        Me.PictureBox76.Name = "PictureBox76"
        Me.PictureBox76.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox76.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox76.TabIndex = 670
        Me.PictureBox76.TabStop = False
        '
        'RadioButton50
        '
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(736, 166)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.Size = New System.Drawing.Size(122, 21)
        Me.RadioButton50.TabIndex = 669
        Me.RadioButton50.Text = "Ditron RS40EJ"
        Me.RadioButton50.UseVisualStyleBackColor = True
        '
        'PictureBox75
        '
        Me.PictureBox75.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox75.Image = CType(resources.GetObject("PictureBox75.Image"), System.Drawing.Image)
        Me.PictureBox75.Location = New System.Drawing.Point(906, 165)
        Me.PictureBox75.Name = "PictureBox75"
        Me.PictureBox75.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox75.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox75.TabIndex = 668
        Me.PictureBox75.TabStop = False
        '
        'RadioButton49
        '
        Me.RadioButton49.AutoSize = True
        Me.RadioButton49.Location = New System.Drawing.Point(470, 224)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.Size = New System.Drawing.Size(159, 21)
        Me.RadioButton49.TabIndex = 667
        Me.RadioButton49.Text = "System Con. E. P.8V"
        Me.RadioButton49.UseVisualStyleBackColor = True
        '
        'PictureBox74
        '
        Me.PictureBox74.BackColor = System.Drawing.Color.White
        Me.PictureBox74.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox74.Image = CType(resources.GetObject("PictureBox74.Image"), System.Drawing.Image)
        Me.PictureBox74.Location = New System.Drawing.Point(647, 223)
        Me.PictureBox74.Name = "PictureBox74"
        Me.PictureBox74.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox74.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox74.TabIndex = 666
        Me.PictureBox74.TabStop = False
        '
        'RadioButton48
        '
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(470, 135)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.Size = New System.Drawing.Size(171, 21)
        Me.RadioButton48.TabIndex = 665
        Me.RadioButton48.Text = "Olivetti Nettuna 7000P"
        Me.RadioButton48.UseVisualStyleBackColor = True
        '
        'PictureBox60
        '
        Me.PictureBox60.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox60.Image = CType(resources.GetObject("PictureBox60.Image"), System.Drawing.Image)
        Me.PictureBox60.Location = New System.Drawing.Point(647, 132)
        Me.PictureBox60.Name = "PictureBox60"
        Me.PictureBox60.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox60.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox60.TabIndex = 664
        Me.PictureBox60.TabStop = False
        '
        'RadioButton42
        '
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(470, 194)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(137, 21)
        Me.RadioButton42.TabIndex = 663
        Me.RadioButton42.Text = "Coris Tech zero5"
        Me.RadioButton42.UseVisualStyleBackColor = True
        '
        'PictureBox35
        '
        Me.PictureBox35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox35.Image = CType(resources.GetObject("PictureBox35.Image"), System.Drawing.Image)
        Me.PictureBox35.Location = New System.Drawing.Point(647, 192)
        Me.PictureBox35.Name = "PictureBox35"
        Me.PictureBox35.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox35.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox35.TabIndex = 662
        Me.PictureBox35.TabStop = False
        '
        'RadioButton41
        '
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(470, 103)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(162, 21)
        Me.RadioButton41.TabIndex = 661
        Me.RadioButton41.Text = "Olivetti Nettuna 7000"
        Me.RadioButton41.UseVisualStyleBackColor = True
        '
        'PictureBox34
        '
        Me.PictureBox34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox34.Image = CType(resources.GetObject("PictureBox34.Image"), System.Drawing.Image)
        Me.PictureBox34.Location = New System.Drawing.Point(647, 101)
        Me.PictureBox34.Name = "PictureBox34"
        Me.PictureBox34.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox34.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox34.TabIndex = 660
        Me.PictureBox34.TabStop = False
        '
        'RadioButton40
        '
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(470, 13)
        Me.RadioButton40.Name = "RadioButton40"
    End Sub

End Class
