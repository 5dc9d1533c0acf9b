' Saves the form's entries into the SistemaTSdati and DatiFatture tables, and builds a grid of
' StoricoListaVendite lists together with their SistemaTSGestione operations. All database work
' goes through the shared OleDb connection objConnection, which each routine opens when it finds
' it closed and closes again once its queries finish. Button11 first runs FixElenco, which fills
' in IDDocumento on 'I' operations still holding 0. It then runs RiempiLista, which rebuilds
' DataGridView1 from the radio-button and check-box filters and hands each shown operation to
' InserisciInLista. Clicking a cell calls ClickTab1, which picks a selection routine from the text
' in column 4 of the current row and then calls two display routines in a fixed order.
Imports System
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Security
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridView
Imports System.Data.Sql
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography

Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes two records in sequence: TextBox24–TextBox32 go into SistemaTSdati, then
    ''' TextBox14–TextBox25 go into DatiFatture. Each set is escaped in the boxes themselves, used
    ''' to build its INSERT and then restored, so the user sees the typed text again once saving
    ''' ends.
    ''' </summary>
    Private Sub SalvaDati()
        ' Any runtime error jumps to PROC_ERR; a successful run also falls through to that label,
        ' where Err.Number is 0 and nothing is reported.
        On Error GoTo PROC_ERR

        ' Doubling each single quote keeps it inside the quoted SQL literal: "l'albero" becomes
        ' "l''albero" in both the box and the statement.
        TextBox24.Text = TextBox24.Text.Replace("'", "''")
        TextBox26.Text = TextBox26.Text.Replace("'", "''")
        TextBox27.Text = TextBox27.Text.Replace("'", "''")
        TextBox28.Text = TextBox28.Text.Replace("'", "''")
        TextBox29.Text = TextBox29.Text.Replace("'", "''")
        TextBox31.Text = TextBox31.Text.Replace("'", "''")
        TextBox32.Text = TextBox32.Text.Replace("'", "''")
        TextBox30.Text = TextBox30.Text.Replace("'", "''")

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim defaultValue As OleDbDataAdapter
        Dim numerodati As Integer

        ' Values follow the column list in order, so TextBox31 and TextBox32 feed
        ' SistemaTSusername and SistemaTSpassword, and TextBox30, escaped last above, feeds
        ' PinCode.
        SQL = "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES "
        SQL = SQL & "('" & TextBox24.Text & "','" & TextBox26.Text & "','" & TextBox27.Text & "','" & TextBox28.Text & "','" & TextBox29.Text & "','" & TextBox31.Text & "','" & TextBox32.Text & "','" & TextBox30.Text & "')"

        cmd = New OleDbCommand(SQL, objConnection)
        ' ExecuteScalar runs the INSERT; an INSERT returns no result row, so the returned value is
        ' Nothing.
        defaultValue = CType(cmd.ExecuteScalar, OleDbDataAdapter)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reversing the doubling gives back the exact typed text: "l''albero" returns to
        ' "l'albero", and a typed "''" that became "''''" returns to "''".
        TextBox24.Text = TextBox24.Text.Replace("''", "'")
        TextBox26.Text = TextBox26.Text.Replace("''", "'")
        TextBox27.Text = TextBox27.Text.Replace("''", "'")
        TextBox28.Text = TextBox28.Text.Replace("''", "'")
        TextBox29.Text = TextBox29.Text.Replace("''", "'")
        TextBox31.Text = TextBox31.Text.Replace("''", "'")
        TextBox32.Text = TextBox32.Text.Replace("''", "'")
        TextBox30.Text = TextBox30.Text.Replace("''", "'")

        ' The connection was closed just above, so it is reopened for the second insert.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The current number of DatiFatture rows is read into numerodati before the new row is
        ' added.
        SQL = "SELECT count(*) FROM DatiFatture"
        cmd = New OleDbCommand(SQL, objConnection)
        reader = cmd.ExecuteReader
        reader.Read()
        numerodati = reader.Item(0)
        reader.Close()

        ' A second set of boxes is escaped the same way for the DatiFatture insert.
        TextBox16.Text = TextBox16.Text.Replace("'", "''")
        TextBox17.Text = TextBox17.Text.Replace("'", "''")
        TextBox18.Text = TextBox18.Text.Replace("'", "''")
        TextBox14.Text = TextBox14.Text.Replace("'", "''")
        TextBox25.Text = TextBox25.Text.Replace("'", "''")
        TextBox22.Text = TextBox22.Text.Replace("'", "''")
        TextBox15.Text = TextBox15.Text.Replace("'", "''")
        TextBox19.Text = TextBox19.Text.Replace("'", "''")

        ' The value order differs from the escape order above: CAP takes TextBox22, Comune
        ' TextBox25, Reg TextBox19, Telefono TextBox15 and Provincia TextBox14. Changing a column
        ' therefore means checking both the column list and the concatenation.
        SQL = "INSERT INTO DatiFatture (Nome,Via,N,CAP,Comune,Reg,Telefono,Provincia) VALUES "
        SQL = SQL & "('" & TextBox16.Text & "','" & TextBox17.Text & "','" & TextBox18.Text & "','" & TextBox22.Text & "','" & TextBox25.Text & "',"
        SQL = SQL & "'" & TextBox19.Text & "','" & TextBox15.Text & "','" & TextBox14.Text & "')"

        Dim cmd2 As OleDbCommand
        Dim reader2 As OleDbDataAdapter
        cmd2 = New OleDbCommand(SQL, objConnection)
        reader2 = CType(cmd2.ExecuteScalar, OleDbDataAdapter)

        TextBox16.Text = TextBox16.Text.Replace("''", "'")
        TextBox17.Text = TextBox17.Text.Replace("''", "'")
        TextBox18.Text = TextBox18.Text.Replace("''", "'")
        TextBox14.Text = TextBox14.Text.Replace("''", "'")
        TextBox25.Text = TextBox25.Text.Replace("''", "'")
        TextBox22.Text = TextBox22.Text.Replace("''", "'")
        TextBox15.Text = TextBox15.Text.Replace("''", "'")
        TextBox19.Text = TextBox19.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reached only when both inserts complete, since an error jumps past it to PROC_ERR.
        MsgBox("Dati salvati.")

PROC_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's start folder, stamped
            ' day/month/year and hour:minute. Minutes are not zero-padded, so 9:05 is written as
            ' 9:5.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub

    ''' <summary>
    ''' FixElenco runs before RiempiLista so the rebuilt grid already reflects any IDDocumento
    ''' values it filled in.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        FixElenco()
        RiempiLista()
    End Sub

    ''' <summary>
    ''' Repairs SistemaTSGestione rows of type 'I' whose IDDocumento is still 0, matching each one
    ''' to a StoricoListaVendite row with the same TesseraSanitaria value and date.
    ''' </summary>
    Private Sub FixElenco()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQL As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim numerotabella As Integer

        ' This count fixes how many times the reader below is advanced; the loop is driven by the
        ' number, not by Read's return value.
        SQL = "SELECT Count(*) FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
        cmd = New OleDbCommand(SQL, objConnection)
        reader = cmd.ExecuteReader
        reader.Read()
        numerotabella = reader.Item(0)
        reader.Close()

        Dim NumeroTesseraSanitaria As String
        Dim Datavendita As Date
        Dim cmd2 As OleDbCommand
        Dim reader2 As OleDbDataReader
        Dim cmd3 As OleDbCommand
        Dim reader3 As OleDbDataAdapter
        Dim IDVERO As Integer
        Dim IDDocumento As Integer
        Dim J As Integer

        If numerotabella > 0 Then
            IDDocumento = 0
            NumeroTesseraSanitaria = ""
            IDVERO = 0

            SQL = "SELECT * FROM SistemaTSGestione WHERE IDDocumento=0 AND TipoDiOperazione='I'"
            cmd = New OleDbCommand(SQL, objConnection)
            reader = cmd.ExecuteReader

            For J = 0 To numerotabella - 1
                ' A failure on one row, such as no matching sales row so that Item(1) cannot be
                ' read, leaves that row at 0 and moves on instead of aborting the whole pass.
                Try
                    reader.Read()
                    ' Columns are read by position: 0 is the document id, 2 the operation date,
                    ' and 3 the code compared with TesseraSanitaria and CodiceFiscale.
                    IDDocumento = reader.Item(0)
                    Datavendita = reader.Item(2)
                    NumeroTesseraSanitaria = reader.Item(3)
                    ' Jet date literals are written month/day/year, so a row dated 5 March 2024 is
                    ' matched as #3/5/2024#.
                    SQL = "SELECT * FROM StoricoListaVendite WHERE TesseraSanitaria='" & NumeroTesseraSanitaria.Replace("'", "''") & "' AND DataLista=#" & Datavendita.Month & "/" & Datavendita.Day & "/" & Datavendita.Year & "#"

                    cmd2 = New OleDbCommand(SQL, objConnection)
                    reader2 = cmd2.ExecuteReader
                    reader2.Read()
                    ' Column 1 of the first matching sales row becomes the id written back; when
                    ' several rows match, only the first one read is used.
                    IDVERO = reader2.Item(1)
                    reader2.Close()

                    ' The update touches every row with the same code, date and a zero
                    ' IDDocumento. Duplicates for one sale therefore get the same id, and later
                    ' iterations for them change nothing.
                    SQL = "UPDATE SistemaTSGestione SET IDDocumento=" & IDVERO & " WHERE IDDocumento=0 AND TipoDiOperazione='I' AND CodiceFiscale='" & NumeroTesseraSanitaria.Replace("'", "''") & "' AND DataOperazione=#" & Datavendita.Month & "/" & Datavendita.Day & "/" & Datavendita.Year & "#"
                    cmd3 = New OleDbCommand(SQL, objConnection)
                    reader3 = CType(cmd3.ExecuteScalar, OleDbDataAdapter)

                Catch ex As Exception

                End Try
            Next

            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 from scratch by selecting the distinct IDLista values that pass the
    ''' filters, highest id first. Each list adds one grid row per SistemaTSGestione operation whose
    ''' type box is ticked, or one placeholder row when the list has no operation and CheckBox17 is
    ''' ticked.
    ''' </summary>
    Private Sub RiempiLista()
        Dim SQL As String = ""
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim Selezione As String = ""
        Dim coda As Integer
        Dim RIGA As Integer
        Dim IDDocumento As Integer
        Dim IDEntDoc As Integer
        Dim NListaTesseraSanitaria As String
        Dim NListaTipoDoc As String
        Dim NListaNumeroDoc As String
        Dim NListaDataDoc As String
        Dim NListaNumScontrino As String
        Dim NListaOperazione As String
        Dim NListaDataOperazione As String
        Dim DBDATA As String
        Dim cmdcount As OleDbCommand
        Dim readercount As OleDbDataReader
        Dim Numerocorrispindenze As Integer
        Dim IDOperazione As Integer

        ' Selezionabile stays 0 while rows are cleared and added, and is set back to 1 once
        ' filling ends.
        Selezionabile = 0
        DataGridView1.Rows.Clear()

        IDEntDoc = 0
        RIGA = 0
        IDDocumento = 0
        NListaTesseraSanitaria = ""
        NListaTipoDoc = ""
        NListaNumeroDoc = ""
        NListaDataDoc = ""
        NListaNumScontrino = ""
        NListaOperazione = ""
        NListaDataOperazione = ""
        IDOperazione = 0

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Each filter appends an AND clause to Selezione; " AND 1 " is an always-true condition,
        ' so the string has the same shape whatever option is chosen.
        If RadioButton9.Checked Then
            Selezione = Selezione & " AND 1 "
        Else
            If RadioButton8.Checked = True Then
                ' With NumericUpDown3 at 2024 this yields DataLista>#31/12/2023# AND
                ' DataLista<#01/01/2025#, bracketing the chosen year.
                Selezione = Selezione & " AND (DataLista>#31/12/" & NumericUpDown3.Value - 1 & "# AND DataLista<#01/01/" & NumericUpDown3.Value + 1 & "#) "
            Else
                ' Built month/day/year for the Jet literal: 5 March 2024 becomes 3/5/2024.
                DBDATA = DateTimePicker0.Value.Month & "/" & DateTimePicker0.Value.Day & "/" & DateTimePicker0.Value.Year
                Selezione = Selezione & " AND DataLista=#" & DBDATA & "# "
            End If
        End If

        If RadioButton6.Checked = True Then
            Selezione = Selezione & " AND 1 "
        Else
            Selezione = Selezione & " AND TesseraSanitaria='" & TextBox40.Text.Replace("'", "''") & "' "
        End If

        ' Only rows with Cancellato=0 are considered, whatever the other filters say.
        Selezione = Selezione & " AND Cancellato=0 "

        ' Counting the distinct lists first fixes how many times the outer reader is advanced
        ' below.
        SQL = "SELECT count(*) FROM (SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE CH='S' " & Selezione & ")"
        cmd = New OleDbCommand(SQL, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        coda = reader.Item(0)
        reader.Close()

        If coda > 0 Then

            SQL = "SELECT * FROM (SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE CH='S' " & Selezione & " ORDER BY IDLista Desc)"
            cmd = New OleDbCommand(SQL, objConnection)
            reader = cmd.ExecuteReader()

            For I = 0 To coda - 1
                reader.Read()
                ' The first row of the list supplies the document id (column 1), TesseraSanitaria
                ' (13), date (9) and number (11).
                SQL = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & reader.Item(0)

                Dim cmd4 As OleDbCommand
                Dim reader4 As OleDbDataReader
                Dim cmd5 As OleDbCommand
                Dim reader5 As OleDbDataReader

                cmd4 = New OleDbCommand(SQL, objConnection)
                reader4 = cmd4.ExecuteReader()
                reader4.Read()
                IDOperazione = 0
                RIGA = DataGridView1.RowCount
                IDDocumento = reader4.Item(1)
                NListaTesseraSanitaria = reader4.Item(13).ToString()
                NListaTipoDoc = "Scontrino"
                NListaNumeroDoc = reader4.Item(11).ToString()
                ' Keeps the first ten characters of the date text, so "15/03/2024 10:20:00"
                ' becomes "15/03/2024".
                NListaDataDoc = reader4.Item(9).ToString().Substring(0, 10)
                NListaNumScontrino = reader4.Item(11).ToString()

                SQL = "SELECT count(*) FROM SistemaTSGestione WHERE TipoDocumento='" & NListaTipoDoc & "' AND IDDocumento=" & IDDocumento
                cmdcount = New OleDbCommand(SQL, objConnection)
                readercount = cmdcount.ExecuteReader()
                readercount.Read()
                Numerocorrispindenze = readercount.Item(0)
                readercount.Close()

                ' Lists with at least one matching SistemaTSGestione row are shown through their
                ' operations; the Else branch handles lists with none.
                If Numerocorrispindenze > 0 Then

                    SQL = "SELECT TipoDiOperazione,DataOperazione,ID,IDEsito,CodiceFiscale FROM SistemaTSGestione WHERE TipoDocumento='" & NListaTipoDoc & "' AND IDDocumento=" & IDDocumento
                    cmd5 = New OleDbCommand(SQL, objConnection)
                    reader5 = cmd5.ExecuteReader()

                    For J = 0 To Numerocorrispindenze - 1
                        reader5.Read()
                        ' Only the first character of TipoDiOperazione is kept, so a single letter
                        ' "I", "V", "R" or "C" drives the branches below.
                        NListaOperazione = reader5.Item(0).ToString()(0)
                        ' The code shown for an operation is its own CodiceFiscale, replacing the
                        ' value read from the sales list.
                        NListaTesseraSanitaria = reader5.Item(4).ToString()

                        If NListaOperazione(0) = "V" Then
                            ' For a "V" operation, document details come from
                            ' StoricoListaVenditeVariazione, looked up by the operation's ID
                            ' (column 2).
                            SQL = "SELECT * FROM StoricoListaVenditeVariazione WHERE IDOperazione=" & reader5.Item(2)

                            Dim cmd8 As OleDbCommand
                            Dim reader8 As OleDbDataReader

                            cmd8 = New OleDbCommand(SQL, objConnection)
                            reader8 = cmd8.ExecuteReader()
                            reader8.Read()

                            RIGA = DataGridView1.RowCount
                            IDDocumento = reader8.Item(1)
                            NListaTipoDoc = "Scontrino"
                            NListaNumeroDoc = reader8.Item(11).ToString()
                            NListaDataDoc = reader8.Item(9).ToString().Substring(0, 10)
                            NListaNumScontrino = reader8.Item(11).ToString()
                        End If

                        If NListaOperazione(0) = "I" Or NListaOperazione(0) = "C" Or NListaOperazione(0) = "R" Then
                            ' The "I", "C" and "R" types reread the first sales row of the outer
                            ' reader's current IDLista.
                            SQL = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & reader.Item(0)

                            Dim cmd7 As OleDbCommand
                            Dim reader7 As OleDbDataReader

                            cmd7 = New OleDbCommand(SQL, objConnection)
                            reader7 = cmd7.ExecuteReader()
                            reader7.Read()

                            RIGA = DataGridView1.RowCount
                            IDDocumento = reader7.Item(1)
                            NListaTipoDoc = "Scontrino"
                            NListaNumeroDoc = reader7.Item(11).ToString()
                            NListaDataDoc = reader7.Item(9).ToString().Substring(0, 10)
                            NListaNumScontrino = reader7.Item(11).ToString()
                        End If

                        NListaDataOperazione = reader5.Item(1)

                        If NListaOperazione(0) = "I" And CheckBox4.Checked = True Or NListaOperazione = "V" And CheckBox5.Checked = True Or NListaOperazione = "R" And CheckBox6.Checked = True Or NListaOperazione = "C" And CheckBox7.Checked = True Then
                            ' RIGA equals the row count before the add, so it becomes the
                            ' zero-based index of the new row: with three rows already shown, the
                            ' next row is numbered 3.
                            InserisciInLista(RIGA, IDDocumento, NListaTesseraSanitaria, NListaTipoDoc, NListaNumeroDoc, NListaDataDoc, NListaNumScontrino, NListaOperazione, NListaDataOperazione, reader5.Item(2), reader5.Item(3))
                            RIGA = DataGridView1.RowCount
                        End If
                    Next
                    reader5.Close()
                    reader4.Close()
                Else
                    If CheckBox17.Checked = True Then
                        SQL = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & IDDocumento

                        Dim cmd8 As OleDbCommand
                        Dim reader8 As OleDbDataReader

                        cmd8 = New OleDbCommand(SQL, objConnection)
                        reader8 = cmd8.ExecuteReader()
                        reader8.Read()

                        ' Only lists whose column 16 is 0 get a placeholder row.
                        If reader8.Item(16) = 0 Then
                            IDDocumento = reader8.Item(1)
                            NListaTesseraSanitaria = reader8.Item(13).ToString()
                            NListaTipoDoc = "Scontrino"
                            NListaNumeroDoc = reader8.Item(11).ToString()
                            NListaDataDoc = reader8.Item(9).ToString().Substring(0, 10)
                            NListaNumScontrino = reader8.Item(11).ToString()

                            DataGridView1.Rows.Add(1)
                            ' The placeholder shows "---" in violet as its operation and "-1" in
                            ' column 8, where operation rows hold their SistemaTSGestione ID;
                            ' column 5 repeats the document date.
                            DataGridView1(0, DataGridView1.RowCount - 1).Value = DataGridView1.RowCount - 1
                            DataGridView1(1, DataGridView1.RowCount - 1).Value = NListaTesseraSanitaria
                            DataGridView1(2, DataGridView1.RowCount - 1).Value = NListaDataDoc
                            DataGridView1(3, DataGridView1.RowCount - 1).Value = NListaNumeroDoc
                            DataGridView1(4, DataGridView1.RowCount - 1).Value = "---"
                            DataGridView1(5, DataGridView1.RowCount - 1).Value = NListaDataDoc
                            DataGridView1(6, DataGridView1.RowCount - 1).Value = ""
                            DataGridView1(7, DataGridView1.RowCount - 1).Value = IDDocumento
                            DataGridView1(8, DataGridView1.RowCount - 1).Value = "-1"

                            reader8.Close()

                            DataGridView1(4, DataGridView1.RowCount - 1).Style.ForeColor = Color.Violet
                            DataGridView1(4, DataGridView1.RowCount - 1).Style.BackColor = Color.White
                        End If
                    End If
                End If
            Next
            reader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Selezionabile = 1

        ' The count covers operation rows and placeholder rows alike.
        MsgBox("Documenti trovati : " & DataGridView1.RowCount, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Appends one row to DataGridView1 with these columns: 0 the row number, 1 TesseraSanitaria, 2
    ''' document date, 3 number, 4 operation label, 5 operation date, 6 result text, 7 document id
    ''' and 8 operation id.
    ''' </summary>
    Private Sub InserisciInLista(ByVal ListaID As Object, ByVal ListaIDDocumento As Object, ByVal ListaTesseraSanitaria As Object, ByVal ListaTipoDoc As Object, ListaNumeroDoc As Object, ListaDataDoc As Object, ListaNumScontrino As Object, ListaOperazione As Object, ListaDataOperazione As Object, IDOperazione As Object, IDEsito As Object)
        Dim VerificaListaNumScontrino As Integer = 0

        DataGridView1.Rows.Add(1)

        DataGridView1(0, DataGridView1.RowCount - 1).Value = ListaID
        DataGridView1(8, DataGridView1.RowCount - 1).Value = IDOperazione
        DataGridView1(1, DataGridView1.RowCount - 1).Value = ListaTesseraSanitaria
        DataGridView1(2, DataGridView1.RowCount - 1).Value = ListaDataDoc
        DataGridView1(3, DataGridView1.RowCount - 1).Value = ListaNumScontrino
        DataGridView1(4, DataGridView1.RowCount - 1).Value = ListaOperazione
        ' Column 5 starts white on dark red; each known type letter below replaces those colours,
        ' so the red remains only for an unrecognised letter.
        DataGridView1(5, DataGridView1.RowCount - 1).Style.ForeColor = Color.White
        DataGridView1(5, DataGridView1.RowCount - 1).Style.BackColor = Color.DarkRed
        Select Case ListaOperazione.ToString()(0)
            Case "I"c
                DataGridView1(4, DataGridView1.RowCount - 1).Value = "Inserimento"
                DataGridView1(4, DataGridView1.RowCount - 1).Style.ForeColor = Color.Black
                DataGridView1(4, DataGridView1.RowCount - 1).Style.BackColor = Color.White
                DataGridView1(5, DataGridView1.RowCount - 1).Style.ForeColor = Color.Black
                DataGridView1(5, DataGridView1.RowCount - 1).Style.BackColor = Color.White
            Case "V"c
                DataGridView1(4, DataGridView1.RowCount - 1).Value = "Variazione"
                DataGridView1(4, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkGreen
                DataGridView1(4, DataGridView1.RowCount - 1).Style.BackColor = Color.White
                DataGridView1(5, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkGreen
                DataGridView1(5, DataGridView1.RowCount - 1).Style.BackColor = Color.White
            Case "R"c
                DataGridView1(4, DataGridView1.RowCount - 1).Value = "Rimborso"
                DataGridView1(4, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkOrange
                DataGridView1(4, DataGridView1.RowCount - 1).Style.BackColor = Color.White
                DataGridView1(5, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkOrange
                DataGridView1(5, DataGridView1.RowCount - 1).Style.BackColor = Color.White
            Case "C"c
                DataGridView1(4, DataGridView1.RowCount - 1).Value = "Cancellazione"
                DataGridView1(4, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkRed
                DataGridView1(4, DataGridView1.RowCount - 1).Style.BackColor = Color.White
                DataGridView1(5, DataGridView1.RowCount - 1).Style.ForeColor = Color.DarkRed
                DataGridView1(5, DataGridView1.RowCount - 1).Style.BackColor = Color.White
        End Select
        ' The operation date is written after the Select Case, so only the colours depend on the
        ' type letter.
        DataGridView1(5, DataGridView1.RowCount - 1).Value = ListaDataOperazione
        DataGridView1(3, DataGridView1.RowCount - 1).Style.BackColor = Color.White
        ' An empty TesseraSanitaria turns column 2 red, and an empty number turns column 6 red,
        ' whatever result text is later written there.
        If ListaTesseraSanitaria = "" Then DataGridView1(2, DataGridView1.RowCount - 1).Style.BackColor = Color.Red
        If ListaNumScontrino = "" Then DataGridView1(6, DataGridView1.RowCount - 1).Style.BackColor = Color.Red
        DataGridView1(7, DataGridView1.RowCount - 1).Value = ListaIDDocumento
        ' A nonzero IDEsito is looked up in SistemaTSEsito and its column 1 shown in column 6; a
        ' failed lookup shows "Errore", and 0 leaves the cell empty.
        If IDEsito <> 0 Then
            Try
                Dim cmd6 As OleDbCommand
                Dim reader6 As OleDbDataReader

                cmd6 = New OleDbCommand("SELECT * FROM SistemaTSEsito WHERE ID=" & IDEsito, objConnection)
                reader6 = cmd6.ExecuteReader()
                reader6.Read()
                DataGridView1(6, DataGridView1.RowCount - 1).Value = reader6.Item(1)

                reader6.Close()
            Catch ex As Exception
                DataGridView1(6, DataGridView1.RowCount - 1).Value = "Errore"
            End Try

        Else
            DataGridView1(6, DataGridView1.RowCount - 1).Value = ""
        End If
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' The guard keeps ClickTab1 from reading CurrentRow when the grid is empty.
        If DataGridView1.RowCount > 0 Then
            ClickTab1()
        End If
    End Sub
    Private Sub ClickTab1()
        ' Rows whose column 4 reads "Variazione" take SelezionaDaListaVariazione; every other row,
        ' placeholders included, takes SelezionaDaLista. Both paths then call the same two display
        ' routines in this order.
        If DataGridView1(4, DataGridView1.CurrentRow.Index).Value = "Variazione" Then
            SelezionaDaListaVariazione()
        Else
            SelezionaDaLista()
        End If
        VisualScontrinoGestione()
        VisualXMLGestione()
    End Sub

End Class
