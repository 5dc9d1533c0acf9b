Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the non-visual components that the designer registers with it. Only components added
    ''' to this container are disposed together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Value includes a time of day. Compare .Value.Date when only the day matters, or two pickers
    ''' set to the same day can still differ.
    ''' </summary>
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Clicks from the user raise Click only while the button is Enabled, so disabling it during
    ''' long work stops a second run from the mouse. A handler called directly from code still runs.
    ''' </summary>
    Friend WithEvents Button7 As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckedChanged is raised when Checked is set from code as well as by a click. A handler that
    ''' sets another checkbox can therefore start that checkbox's handler in turn.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' ValueChanged is raised whenever Value is assigned from code, not only when the user picks a
    ''' day. Code that loads a stored date will also run the handler.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' TextChanged is raised on every keystroke and on every assignment to Text. A handler that
    ''' does slow work here runs once per character typed.
    ''' </summary>
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' If a PasswordChar is set, only the display is masked. Text still returns the characters
    ''' exactly as typed.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Friend WithEvents, like every control field here: Handles clauses in this class bind through
    ''' the field name. Renaming a field breaks those handlers, and assigning a new control to it
    ''' rewires them to the new instance.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Cells in an unbound grid hold Nothing until something is assigned. Calling ToString on such
    ''' a cell's Value throws NullReferenceException, while CStr or the &amp; operator turn Nothing
    ''' into "".
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Columns("Column3") finds this column by its Name. Header text shown to the user does not
    ''' take part in the lookup, so renaming the field changes the key that code must use.
    ''' </summary>
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Hiding this panel hides every control inside it. While the panel is hidden, each child's
    ''' Visible reads False even though its own setting is kept.
    ''' </summary>
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Button6 As System.Windows.Forms.Button
    ''' <summary>
    ''' Assigning a new Image leaves the previous Image undisposed. Code that swaps images often
    ''' holds every old bitmap until each is disposed.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Disabling the panel disables all its children. Each child's Enabled then reads False,
    ''' whatever its own setting was.
    ''' </summary>
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Text from a thread other than the UI thread raises InvalidOperationException when
    ''' the cross-thread check is on, as it is by default under the debugger. Updates from
    ''' background work go through Invoke or ProgressChanged.
    ''' </summary>
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons placed in the same parent container exclude each other. Moving one to another
    ''' panel moves it into that panel's group.
    ''' </summary>
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Setting Checked to False from code on the checked button of a group leaves the group with
    ''' none checked. No other button is selected in its place.
    ''' </summary>
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text keeps leading and trailing spaces as typed. Comparing it with "ABC" fails for " ABC"
    ''' unless the text is trimmed first.
    ''' </summary>
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Val reads digits only up to the first character it cannot use, and it accepts only a period
    ''' as the decimal mark, so Val("12,5") gives 12. CDbl("12,5") follows the current culture and
    ''' gives 12.5 where the comma is the decimal separator.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text returns "" rather than Nothing when empty, so reading it never throws on its
    ''' own.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Value is a Decimal. Assigning a value outside Minimum and Maximum throws
    ''' ArgumentOutOfRangeException instead of clamping.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Value is a Decimal, and CInt rounds halves to the even neighbour. CInt(2.5D) gives 2 and
    ''' CInt(3.5D) gives 4, so two settings one step apart can map to adjacent integers in an uneven
    ''' way.
    ''' </summary>
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing while no entry is selected.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog reports a cancel through its DialogResult. SelectedPath is not cleared on cancel,
    ''' so check the result before using the path.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' MaxLength limits only what the user types. Text assigned from code is not truncated, so a
    ''' value longer than the limit can still appear here.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabPage is not hidden by setting its Visible property. It disappears from the strip only
    ''' when removed from TabPages, and it keeps its controls while out of the collection.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' AppendText adds to the end and scrolls to the caret. Assigning Text &amp;= ... rebuilds the
    ''' whole string each time, which slows down as a long log grows.
    ''' </summary>
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Checking one radio button clears the other in its group, and CheckedChanged is raised on
    ''' both. A handler shared by the pair must test Checked to see which one was turned on.
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    ''' <summary>
    ''' While AllowUserToAddRows is True, Rows.Count includes the blank new-row at the end. A loop
    ''' over every row reaches that row, whose cells hold Nothing and whose IsNewRow is True.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text columns sort by string comparison, so "10" comes before "9". Numbers held as text only
    ''' sort by value if they are padded to equal length, as "09" and "10" are.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBoxInternetCheck As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDemo As System.Windows.Forms.TextBox
    Friend WithEvents SerialC As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Selecting is raised before the tab changes and can cancel the change. SelectedIndexChanged
    ''' only reports a switch that has already happened.
    ''' </summary>
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A click raises LinkClicked only; nothing is opened unless a handler does it.
    ''' </summary>
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' LinkVisited is never set automatically. The link keeps its unvisited colour unless a handler
    ''' sets it.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    ''' <summary>
    ''' An Image loaded with Image.FromFile keeps its file locked until that Image is disposed.
    ''' Until then the file cannot be overwritten or deleted while it is shown here.
    ''' </summary>
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Button27 As System.Windows.Forms.Button
    ''' <summary>
    ''' Setting Value outside Minimum and Maximum throws ArgumentOutOfRangeException. Any value
    ''' computed from counts must be kept within those bounds.
    ''' </summary>
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Same threading rules as BackgroundWorker1. A second start while this worker is busy throws
    ''' rather than queueing.
    ''' </summary>
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Same UI-thread rule as Timer1.
    ''' </summary>
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    ''' <summary>
    ''' CheckedChanged fires only when Checked flips between True and False. CheckStateChanged also
    ''' reports a move to or from Indeterminate.
    ''' </summary>
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Unless the designer sets other values, Minimum is 0 and Maximum is 100. A value such as 250
    ''' then needs a larger Maximum assigned before Value.
    ''' </summary>
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' With ThreeState on, an Indeterminate box reports Checked as True. Code that must tell the
    ''' three states apart has to read CheckState instead.
    ''' </summary>
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents Button32 As System.Windows.Forms.Button
    ''' <summary>
    ''' When the grid is bound, DataPropertyName ties this column to a field of the data source by
    ''' name. If that name matches no field, the column stays empty and no error is raised.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' When ShowCheckBox is True and the box is cleared, Value still returns a date. Only Checked
    ''' tells whether the user actually chose one.
    ''' </summary>
    Friend WithEvents DateTimePicker6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents Button38 As System.Windows.Forms.Button
    Friend WithEvents Button37 As System.Windows.Forms.Button
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton41 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox34 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton40 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox33 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton42 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox35 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    ''' <summary>
    ''' With the DropDown style the user can type text that is in no item. Text then holds that text
    ''' while SelectedIndex is -1.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Button48 As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label
    ''' <summary>
    ''' With AutoCheck set to False a click does not change Checked; code in the Click handler must
    ''' do it. Otherwise the box toggles before Click is raised.
    ''' </summary>
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox30 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox32 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox31 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox29 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox28 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents Button49 As System.Windows.Forms.Button
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox43 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox42 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox41 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox40 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox39 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox38 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox37 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox36 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox44 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox45 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox46 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox47 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox51 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox50 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox49 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox48 As System.Windows.Forms.PictureBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents PictureBox52 As System.Windows.Forms.PictureBox
    Friend WithEvents Button50 As System.Windows.Forms.Button
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TextBox75 As System.Windows.Forms.TextBox
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox33 As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents PictureBox53 As System.Windows.Forms.PictureBox
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox54 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox34 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox35 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Same threading rules as BackgroundWorker1. Controls may be touched only from ProgressChanged
    ''' or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Button53 As System.Windows.Forms.Button
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents PictureBox55 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' PrintPage is raised once per page and keeps going only while the handler sets HasMorePages
    ''' to True. Any page or row counter kept in fields must be reset in BeginPrint. Printing from a
    ''' preview renders the document again, and a counter left at the end would yield blank pages.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The preview calls PrintPage for the whole document before showing it. A later Print from the
    ''' preview runs the same handlers again from the start.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Button54 As System.Windows.Forms.Button
    ''' <summary>
    ''' ShowDialog only lets the user choose settings. The chosen printer is used only if the
    ''' dialog's Document or PrinterSettings is tied to the PrintDocument that prints.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox76 As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Button55 As System.Windows.Forms.Button
    Friend WithEvents PictureBox56 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Same per-page rules as PrintDocument1. The two documents share this form's fields, so
    ''' counters used by one must not be reused by the other.
    ''' </summary>
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents PictureBox57 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox77 As System.Windows.Forms.TextBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label99 As System.Windows.Forms.Label
    ''' <summary>
    ''' A value being typed in a cell is not in that cell's Value until the edit ends. Calling
    ''' EndEdit before reading the grid from a button click makes the last edit visible.
    ''' </summary>
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton45 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton43 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox58 As System.Windows.Forms.PictureBox
    Friend WithEvents Button57 As System.Windows.Forms.Button
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox59 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton47 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton46 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton48 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox60 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox62 As System.Windows.Forms.PictureBox
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents TextBox78 As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox79 As System.Windows.Forms.TextBox
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents CheckBox36 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox37 As System.Windows.Forms.CheckBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents CheckBox38 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox39 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox80 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox81 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With AutoGenerateColumns on, assigning DataSource creates a column for each field of the
    ''' source. Designer columns with no matching DataPropertyName remain and show empty.
    ''' </summary>
    Friend WithEvents DataGridView7 As System.Windows.Forms.DataGridView
    Friend WithEvents Label103 As System.Windows.Forms.Label
    ''' <summary>
    ''' Same threading rules as BackgroundWorker1. ReportProgress throws unless
    ''' WorkerReportsProgress is True.
    ''' </summary>
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Same UI-thread rule as Timer1.
    ''' </summary>
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents PictureBox63 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A dialog kept as a field remembers SelectedPath between uses. The next ShowDialog starts
    ''' from the folder chosen last time.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents PictureBox67 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox66 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox65 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox64 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox61 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox72 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox71 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox70 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox69 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox73 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox68 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton49 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox74 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton50 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox75 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton51 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox76 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents PictureBox77 As System.Windows.Forms.PictureBox
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn21 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox96 As System.Windows.Forms.PictureBox
    Friend WithEvents Button69 As System.Windows.Forms.Button
    Friend WithEvents CheckBox40 As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    ''' <summary>
    ''' SelectedPath has no trailing backslash except at a drive root. Joining with &amp; gives
    ''' "C:\Data" &amp; "file" as "C:\Datafile" but "C:\" &amp; "file" as "C:\file", while
    ''' Path.Combine gives the correct "C:\Data\file" in both cases.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog3 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RadioButton79 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox97 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents RadioButton81 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox99 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton80 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox98 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox100 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton82 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton83 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox101 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox102 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton84 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton85 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox103 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton87 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox105 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton86 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox104 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton88 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox106 As System.Windows.Forms.PictureBox
    Friend WithEvents Button72 As System.Windows.Forms.Button
    Friend WithEvents PictureBox107 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton89 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    ''' <summary>
    ''' SelectedIndexChanged is raised when SelectedIndex is set from code, including while the list
    ''' is being filled. Items.Add accepts duplicates, so the same text can appear twice at
    ''' different indexes.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox41 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox108 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox109 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Minimum and Maximum default to 0 and 100 unless the designer sets others. The ordering
    ''' matters: raising Minimum above the current Maximum also raises Maximum.
    ''' </summary>
    Friend WithEvents NumericUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents PictureBox110 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton90 As System.Windows.Forms.RadioButton
    Friend WithEvents Button73 As System.Windows.Forms.Button
    Friend WithEvents RadioButton91 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox111 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton92 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox112 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton93 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox113 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox42 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox43 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox114 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Same threading rules as BackgroundWorker1. Cancellation is only a request: DoWork must poll
    ''' CancellationPending itself.
    ''' </summary>
    Friend WithEvents BackgroundWorker10 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TextBoxLic As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox115 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton94 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton95 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox116 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton96 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox117 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox45 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox118 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox46 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton97 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox119 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton98 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox120 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox121 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox122 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox123 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox124 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton99 As System.Windows.Forms.RadioButton
    Friend WithEvents Label111 As System.Windows.Forms.Label
    ''' <summary>
    ''' A PictureBox cannot take focus. It is skipped by Tab and has no keyboard way to raise Click,
    ''' so any action placed on it is reachable only with the mouse.
    ''' </summary>
    Friend WithEvents PictureBoxSMSMarketing As System.Windows.Forms.PictureBox

#Region "Var"

    ''' <summary>
    ''' Starts at 0 and Connessione starts at False, so both read as "no connection" until something
    ''' assigns them.
    ''' </summary>
    Dim StatoInternet As Integer
    ''' <summary>
    ''' A Boolean can only hold True or False, so it cannot tell "not yet checked" apart from
    ''' "checked and offline". The Integer StatoInternet can carry more states.
    ''' </summary>
    Dim Connessione As Boolean

    ''' <summary>
    ''' A String field with no initializer starts as Nothing, not "". The &amp; operator and = ""
    ''' treat Nothing as empty, but sProtocollo.Length throws NullReferenceException until a value
    ''' is assigned.
    ''' </summary>
    Dim sProtocollo As String

    ''' <summary>
    ''' Kept as String, so leading zeros in the value survive. Converting it to a number would drop
    ''' them; for example "01234" would become 1234.
    ''' </summary>
    Dim PivaR As String
    ''' <summary>
    ''' Starts as Nothing, like sProtocollo. Len(NumDocR) returns 0 for Nothing, while
    ''' NumDocR.Length or NumDocR.Trim() throws until it is assigned.
    ''' </summary>
    Dim NumDocR As String
    ''' <summary>
    ''' String = in VB follows Option Compare, which is Binary unless set otherwise. Under Binary,
    ''' "a1" and "A1" are different values.
    ''' </summary>
    Dim CassaR As String
    ''' <summary>
    ''' Date fields start at Date.MinValue until assigned. A check for "not yet set" has to compare
    ''' against that value, because a Date cannot be Nothing.
    ''' </summary>
    Dim dataR As Date
    ''' <summary>
    ''' Some dates in this group are Strings and others are Date. Converting between them with CDate
    ''' or ToString without a format follows the current culture, so the same text can parse to
    ''' different days on machines with different regional settings.
    ''' </summary>
    Dim DataRim As String
    ''' <summary>
    ''' Date is a value type whose methods return new values. DataDoc.AddDays(1) on its own leaves
    ''' DataDoc unchanged unless the result is assigned back.
    ''' </summary>
    Dim DataDoc As Date
    ''' <summary>
    ''' Stored as text, so the &lt; and &gt; operators compare characters, not amounts. "9" &gt;
    ''' "10" is True because "9" sorts after "1".
    ''' </summary>
    Dim NumScontrino As String
    Dim TesseraS As String
    ''' <summary>
    ''' A date kept as text orders correctly in string comparisons only in year-month-day form. In
    ''' day-first form "31/01" sorts after "01/02" although it comes earlier in the year.
    ''' </summary>
    Dim DataOP As String
    ''' <summary>
    ''' A separate field from sProtocollo. Assigning one never changes the other.
    ''' </summary>
    Dim Protocollo As String
    Dim IDDocInvio As String
    ''' <summary>
    ''' A separate field from CassaR. Each keeps its own value, and copying between them happens
    ''' only where code assigns one to the other.
    ''' </summary>
    Dim Cassa As String
    ''' <summary>
    ''' Subtracting two Dates gives a TimeSpan whose Days counts whole 24-hour spans. From 23:00 to
    ''' 01:00 the next day, Days is 0 even though the calendar day has changed, so compare .Date
    ''' values to count calendar days.
    ''' </summary>
    Dim DataPagAnt As Date

#End Region

#Region "TEST"

    '------------Per andare in Produzione

#End Region

#Region "LocalVariable"
    'Variabili

    'Private tooltip Personalizzato


#End Region

    ' Nome Database Licenza
    ' Nome Database Collector


    ''' <summary>
    ''' Tells whether Windows sees a modem, LAN or proxy connection at all. A True result does not
    ''' prove that any given remote host or web service answers. The connection flags come back
    ''' through Description, and ReservedValue must be passed as 0. The Win32 BOOL result is
    ''' marshalled to Boolean by default, so the return value can be tested directly.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("wininet.dll", _
        EntryPoint:="InternetGetConnectedState")> _
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' With no CharSet given, the runtime binds this to the ANSI entry point of
    ''' GetVolumeInformation. lpRootPathName must name a root with a trailing backslash, for example
    ''' "C:\". Passing Nothing means the root of the current directory. The two name buffers may be
    ''' Nothing with a size of 0 when only the ByRef numbers are wanted. Friend Shared, so other
    ''' classes in the assembly can call it without an instance of this form.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", _
        EntryPoint:="GetVolumeInformation")> _
    Friend Shared Function GetVolumeInformation( _
   ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
   ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, _
   ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

End Class
