' Fills the form's detail pane for the row currently selected in DataGridView1. Row cells are
' copied into shared form fields, then the OLE DB database is queried for the till number, the
' advance-payment flag, refund data and the transmission outcome, and finally DataGridView3 is
' filled with the document's line items. There are two parallel paths. SelezionaDaListaVariazione
' works on StoricoListaVenditeVariazione, keyed by the value in column 8, and SelezionaDaLista
' works on StoricoListaVendite, keyed by column 7. Each lookup opens the shared objConnection only
' if it is closed and closes it again when done, so every step starts from a closed connection.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Data.OleDb
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "Variazione ListaVendite da DataGrid"

    ''' <summary>
    ''' Needs DataGridView1.CurrentRow to be set, because every cell read below goes through it. The
    ''' columns used are 1 card, 2 document date, 3 receipt number, 4 operation, 5 operation date, 6
    ''' protocol, 7 IDDocInvio and 8 operation ID. Column 8 drives the lookups on this path.
    ''' </summary>
    Private Sub SelezionaDaListaVariazione()
        ' The detail grid is emptied first, so lines from the previously selected document are
        ' gone even if a later query throws before the line filler runs.
        DataGridView3.Rows.Clear()
        ' These form-level fields are set before any query, so the rest of the class sees the
        ' selected row's values from this point on.
        DataDoc = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
        NumScontrino = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
        TesseraS = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        DataOP = DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value
        Operazione = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        Protocollo = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        IDDocInvio = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As String
        ' Read's result is not checked. If no variation row has this IDOperazione, reading
        ' objreader(0) raises an exception, and nothing in this method catches it. Only the first
        ' matching row's NumeroCassa goes into Cassa.
        query = "SELECT NumeroCassa,IDOperazione FROM StoricoListaVenditeVariazione WHERE IDOperazione=?"
        Dim objcommand As New OleDbCommand(query, objConnection)
        objcommand.Parameters.AddWithValue("@IDOperazione", DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value)
        Dim objreader As OleDbDataReader
        objreader = objcommand.ExecuteReader
        objreader.Read()
        Cassa = objreader(0)
        objreader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The advance-payment box stays disabled unless the protocol check further down finds a
        ' numeric protocol.
        CheckBox9.Enabled = False

        'VISUALIZZAZIONE PAGAMENTO ANTICIPATO
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query3 As String
        ' SistemaTSGestione is matched on the same column 8 value used for the variation table.
        ' Here there is no Try, unlike the plain sales path, so a missing row or a null flag ends
        ' the method with an exception.
        query3 = "SELECT PagAnticipato,ID,DataPagamento FROM SistemaTSGestione WHERE ID=?"
        Dim objcommand3 As New OleDbCommand(query3, objConnection)
        objcommand3.Parameters.AddWithValue("@ID", DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value)
        Dim objreader3 As OleDbDataReader
        objreader3 = objcommand3.ExecuteReader
        objreader3.Read()
        ' Only the exact text "SI" counts as an advance payment, and only then is DataPagAnt taken
        ' from DataPagamento. Any other value makes the payment date default to the document date.
        If objreader3(0) = "SI" Then
            CheckBox9.Checked = True
            DataPagAnt = objreader3(2)
        Else
            CheckBox9.Checked = False
            DataPagAnt = DataDoc
        End If
        objreader3.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Refund details are read only for "Rimborso" operations, from the SistemaTSRimborso row
        ' that matches IDDocInvio and has receipt type 'Scontrino'. Reader columns 7, 6, 5 and 4
        ' fill PivaR, NumDocR, CassaR and dataR.
        If Operazione = "Rimborso" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try
                Dim query4 As String
                query4 = "SELECT * FROM SistemaTSRimborso WHERE IDDocInvio=? AND TipoDocRimborso='Scontrino'"
                Dim objcommand4 As New OleDbCommand(query4, objConnection)
                objcommand4.Parameters.AddWithValue("@IDDocInvio", IDDocInvio)
                Dim objreader4 As OleDbDataReader
                objreader4 = objcommand4.ExecuteReader
                objreader4.Read()

                PivaR = objreader4(7)
                NumDocR = objreader4(6)
                CassaR = objreader4(5)
                dataR = objreader4(4)
                Dim GRimborso As String
                Dim mRimborso As String
                ' Zero-pads month and day to build a year-month-day string. For example, month 3
                ' and day 14 give "03" and "14", so DataRim becomes the year followed by -03-14.
                If dataR.Month < 10 Then
                    mRimborso = "0"
                Else
                    mRimborso = ""
                End If
                If dataR.Day < 10 Then
                    GRimborso = "0"
                Else
                    GRimborso = ""
                End If
                DataRim = dataR.Year & "-" & mRimborso & dataR.Month & "-" & GRimborso & dataR.Day
                objreader4.Close()
            Catch ex As Exception
                PivaR = "errore"
                NumDocR = "errore"
                CassaR = "errore"
                DataRim = "errore"
            End Try
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        ' A numeric protocol in column 6 is what enables CheckBox9 and triggers the outcome
        ' lookup. The value is passed to the query as a string through CStr.
        If IsNumeric(DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value) Then
            CheckBox9.Enabled = True
            'RIEMPI ESITO

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim objcommand2 As New OleDbCommand("SELECT * FROM SistemaTSEsito WHERE Protocollo=?", objConnection)
            objcommand2.Parameters.AddWithValue("@Protocollo", CStr(DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value))
            Dim objreader2 As OleDbDataReader
            objreader2 = objcommand2.ExecuteReader
            objreader2.Read()
            ' SistemaTSEsito columns 1 to 4 go into TextBox39, 37, 36 and 38. TextBox38 receives
            ' the send code that EsplicitaErrore translates.
            TextBox39.Text = objreader2(1)
            TextBox37.Text = objreader2(2)
            TextBox36.Text = objreader2(3)
            TextBox38.Text = objreader2(4)
            ' When column 7 has text, columns 7 and 8 are shown in TextBox34 and TextBox33.
            ' Otherwise column 5 is shown and TextBox33 is cleared. Because EsplicitaErrore runs
            ' next in both cases, a listed code in TextBox38 overwrites TextBox33 even when column
            ' 8 had filled it.
            If objreader2(7).ToString <> "" Then
                TextBox34.Text = objreader2(7)
                TextBox33.Text = objreader2(8)
            Else
                TextBox34.Text = objreader2(5)
                TextBox33.Text = ""
            End If
            objreader2.Close()
            'MESSA SUL CONTROLLO SU "ERRORE COD 200"
            EsplicitaErrore()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        ' The line items are loaded last, again keyed by the column 8 value of the current row.
        RiempiListaDettaglioDocumentoVariazione()


    End Sub
    ''' <summary>
    ''' Same flow as the variation path, but for ordinary sales. The till number comes from
    ''' StoricoListaVendite by IDLista taken from column 7, the same cell stored in IDDocInvio. The
    ''' advance-payment lookup is guarded here, and a non-numeric protocol writes placeholders into
    ''' the outcome boxes.
    ''' </summary>
    Private Sub SelezionaDaLista()
        DataGridView3.Rows.Clear()
        DataDoc = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
        NumScontrino = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
        TesseraS = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        DataOP = DataGridView1.Item(5, DataGridView1.CurrentRow.Index).Value
        Operazione = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        Protocollo = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        IDDocInvio = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query As String
        ' This path keys the sales history on column 7, while the variation path uses column 8.
        query = "SELECT NumeroCassa,IDLista FROM StoricoListaVendite WHERE IDLista=?"
        Dim objcommand As New OleDbCommand(query, objConnection)
        objcommand.Parameters.AddWithValue("@IDLista", DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value)
        Dim objreader As OleDbDataReader
        objreader = objcommand.ExecuteReader
        objreader.Read()
        Cassa = objreader(0)
        objreader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        CheckBox9.Enabled = False
        'VISUALIZZAZIONE PAGAMENTO ANTICIPATO
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' This guard means a missing SistemaTSGestione row or an unreadable flag cannot stop the
        ' selection. The catch applies the same defaults as the non-"SI" branch.
        Try
            Dim query3 As String
            query3 = "SELECT PagAnticipato,ID,DataPagamento FROM SistemaTSGestione WHERE ID=?"
            Dim objcommand3 As New OleDbCommand(query3, objConnection)
            objcommand3.Parameters.AddWithValue("@ID", DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value)
            Dim objreader3 As OleDbDataReader
            objreader3 = objcommand3.ExecuteReader
            objreader3.Read()
            If objreader3(0) = "SI" Then
                CheckBox9.Checked = True
                DataPagAnt = objreader3(2)
            Else
                CheckBox9.Checked = False
                DataPagAnt = DataDoc
            End If

            objreader3.Close()
        Catch ex As Exception
            ' The fallback matches the "not SI" case: the box is unchecked and the payment date
            ' equals the document date.
            CheckBox9.Checked = False
            DataPagAnt = DataDoc
        End Try

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Operazione = "Rimborso" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Try
                Dim query4 As String
                query4 = "SELECT * FROM SistemaTSRimborso WHERE IDDocInvio=? AND TipoDocRimborso='Scontrino'"
                Dim objcommand4 As New OleDbCommand(query4, objConnection)
                objcommand4.Parameters.AddWithValue("@IDDocInvio", IDDocInvio)
                Dim objreader4 As OleDbDataReader
                objreader4 = objcommand4.ExecuteReader
                objreader4.Read()

                PivaR = objreader4(7)
                NumDocR = objreader4(6)
                CassaR = objreader4(5)
                dataR = objreader4(4)
                Dim GRimborso As String
                Dim mRimborso As String
                If dataR.Month < 10 Then
                    mRimborso = "0"
                Else
                    mRimborso = ""
                End If
                If dataR.Day < 10 Then
                    GRimborso = "0"
                Else
                    GRimborso = ""
                End If
                DataRim = dataR.Year & "-" & mRimborso & dataR.Month & "-" & GRimborso & dataR.Day
                objreader4.Close()
            Catch ex As Exception
                PivaR = "errore"
                NumDocR = "errore"
                CassaR = "errore"
                DataRim = "errore"
            End Try
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        If IsNumeric(DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value) Then
            CheckBox9.Enabled = True
            'RIEMPI ESITO
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim objcommand2 As New OleDbCommand("SELECT * FROM SistemaTSEsito WHERE Protocollo=?", objConnection)
            objcommand2.Parameters.AddWithValue("@Protocollo", CStr(DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value))
            Dim objreader2 As OleDbDataReader
            objreader2 = objcommand2.ExecuteReader
            objreader2.Read()
            TextBox39.Text = objreader2(1)
            TextBox37.Text = objreader2(2)
            TextBox36.Text = objreader2(3)
            TextBox38.Text = objreader2(4)
            If objreader2(7).ToString <> "" Then
                TextBox34.Text = objreader2(7)
                TextBox33.Text = objreader2(8)
            Else
                TextBox34.Text = objreader2(5)
                TextBox33.Text = ""
            End If
            objreader2.Close()
            'MESSA SUL CONTROLLO SU "ERRORE COD 200"
            EsplicitaErrore()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            ' With no numeric protocol, TextBox39 shows "Errore" and the other outcome boxes
            ' listed here are blanked. TextBox34 and TextBox33 are not touched, so they keep
            ' whatever they held before. TextBox35 is cleared here but is never written by the
            ' numeric branch.
            TextBox39.Text = "Errore"
            TextBox35.Text = ""
            TextBox36.Text = ""
            TextBox37.Text = ""
            TextBox38.Text = ""
        End If
        ' The sales lines are loaded from StoricoListaVendite using the column 7 key.
        RiempiListaDettaglioDocumento()
    End Sub

    ''' <summary>
    ''' Fills DataGridView3 with the lines of a variation operation. It first counts matching rows,
    ''' then reads exactly that many from a second query. Every exception in between is swallowed,
    ''' which can leave the grid partly filled and gives the caller no error.
    ''' </summary>
    Private Sub RiempiListaDettaglioDocumentoVariazione()
        DataGridView3.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim query4 As String
            query4 = "SELECT Count(*) FROM StoricoListaVenditeVariazione WHERE IDOperazione=?"
            Dim objcommand4 As New OleDbCommand(query4, objConnection)
            objcommand4.Parameters.AddWithValue("@IDOperazione", DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value)
            Dim objreader4 As OleDbDataReader
            objreader4 = objcommand4.ExecuteReader
            objreader4.Read()
            ' The count bounds the read loop, because the loop calls Read without checking its
            ' result. Extra rows would not be shown, and a count that exceeds the rows read would
            ' throw inside the Try.
            Dim c As Integer = objreader4(0)
            objreader4.Close()
            If c > 0 Then
                Dim query As String
                query = "SELECT * FROM StoricoListaVenditeVariazione WHERE IDOperazione=?"
                Dim objcommand As New OleDbCommand(query, objConnection)
                objcommand.Parameters.AddWithValue("@IDOperazione", DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value)
                Dim objreader As OleDbDataReader
                objreader = objcommand.ExecuteReader
                For n As Integer = 0 To c - 1
                    objreader.Read()
                    DataGridView3.Rows.Add(1)
                    ' Grid columns 0 to 5 take reader columns 0, 3, 4, 5, 14 and 2 in that order.
                    ' Column 5 goes through ControlloDecimali before display.
                    DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = objreader(0)
                    DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = objreader(3)
                    ' Right-pads the description with spaces until it is 33 characters long. The
                    ' loop runs from the current length up to 32 inclusive and adds one space per
                    ' pass. For example, a 30-character text gets three spaces, while a text of 33
                    ' or more characters is left unchanged. The call to Length on the cell's
                    ' Object value is late-bound.
                    For u As Integer = DataGridView3.Item(1, DataGridView3.RowCount - 1).Value.Length To 32
                        DataGridView3.Item(1, DataGridView3.RowCount - 1).Value &= " "
                    Next
                    DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = objreader(4)
                    DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = ControlloDecimali(objreader(5))
                    DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = objreader(14)
                    DataGridView3.Item(5, DataGridView3.RowCount - 1).Value = objreader(2)
                Next
                objreader4.Close()
            End If
        Catch ex As Exception

        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Same filling as the variation version, but for StoricoListaVendite keyed by IDLista from
    ''' column 7. There is no Try here, so a query or conversion failure propagates to
    ''' SelezionaDaLista and skips the connection close at the end.
    ''' </summary>
    Private Sub RiempiListaDettaglioDocumento()
        DataGridView3.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim query4 As String
        query4 = "SELECT Count(*) FROM StoricoListaVendite WHERE IDLista=?"
        Dim objcommand4 As New OleDbCommand(query4, objConnection)
        objcommand4.Parameters.AddWithValue("@IDLista", DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value)
        Dim objreader4 As OleDbDataReader
        objreader4 = objcommand4.ExecuteReader
        objreader4.Read()
        ' The count caps the number of Read calls below. With zero matching rows, the grid simply
        ' stays empty.
        Dim c As Integer = objreader4(0)
        objreader4.Close()
        If c > 0 Then
            Dim query As String
            query = "SELECT * FROM StoricoListaVendite WHERE IDLista=?"
            Dim objcommand As New OleDbCommand(query, objConnection)
            objcommand.Parameters.AddWithValue("@IDLista", DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value)
            Dim objreader As OleDbDataReader
            objreader = objcommand.ExecuteReader
            For n As Integer = 0 To c - 1
                objreader.Read()
                DataGridView3.Rows.Add(1)
                DataGridView3.Item(0, DataGridView3.RowCount - 1).Value = objreader(0)
                DataGridView3.Item(1, DataGridView3.RowCount - 1).Value = objreader(3)
                ' Same padding rule as the variation list: descriptions shorter than 33 characters
                ' are filled with trailing spaces up to 33.
                For u As Integer = DataGridView3.Item(1, DataGridView3.RowCount - 1).Value.Length To 32
                    DataGridView3.Item(1, DataGridView3.RowCount - 1).Value &= " "
                Next
                DataGridView3.Item(2, DataGridView3.RowCount - 1).Value = objreader(4)
                DataGridView3.Item(3, DataGridView3.RowCount - 1).Value = ControlloDecimali(objreader(5))
                DataGridView3.Item(4, DataGridView3.RowCount - 1).Value = objreader(14)
                DataGridView3.Item(5, DataGridView3.RowCount - 1).Value = objreader(2)
            Next
            objreader4.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Matching is exact text, so "002" is translated while "2" or " 002" leaves TextBox33 as it
    ''' was. An empty code always clears the box. Both selection routines call this right after
    ''' filling TextBox38, so its value decides the final message.
    ''' </summary>
    Private Sub EsplicitaErrore()
        ' Turns the send outcome code shown in TextBox38 ("Codice Invio") into a readable message
        ' in TextBox33. Codes not listed here leave TextBox33 unchanged.
        Select Case TextBox38.Text
            Case ""
                TextBox33.Text = ""
            Case "002"
                TextBox33.Text = "PINCODE NON DECIFRABILE"
            Case "003"
                TextBox33.Text = "UTENTE NON VALIDO O NON PRESENTE"
            Case "004"
                TextBox33.Text = "CODICE FISCALE DEL MEDICO NON CORRISPONDENTE A QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
            Case "005"
                TextBox33.Text = "PINCODE DEL MEDICO ERRATO O NON PIU' ATTIVO"
            Case "006"
                TextBox33.Text = "MEDICO NON ATTIVO O CF ERRATO"
            Case "010"
                TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DA QUELLO UTILIZZATO IN FASE DI AUTENTICAZIONE"
            Case "101"
                TextBox33.Text = "IL CAMPO NOMEFILEALLEGATO DEVE ESSERE COMPRESO TRA 6 E 60 CARATTERI E TERMINARE IN .ZIP: IL FILE NON E’ STATO ACCOLTO"
            Case "102"
                TextBox33.Text = "L'ALLEGATO NON È UN FILE DI TIPO ZIP VALIDO: IL FILE NON È STATO ACCOLTO"
            Case "103"
                TextBox33.Text = "L'ALLEGATO È VUOTO: IL FILE NON È STATO ACCOLTO"
            Case "104"
                TextBox33.Text = "PINCODE ERRATO"
            Case "105"
                TextBox33.Text = "INVIO PER CONTO IN ASSENZA DI DELEGA ATTIVA"
            Case "106"
                TextBox33.Text = "INVIO IN PROPRIO IN PRESENZA DI DELEGA ATTIVA"
            Case "107"
                TextBox33.Text = "UTENTE NON RICONOSCIUTO"
            Case "108"
                TextBox33.Text = "LA DIMENSIONE DEL FILE ALLEGATO SUPERA LA SOGLIA CONSENTITA"
            Case "109"
                TextBox33.Text = "DATI PROPRIETARIO FORMALMENTE ERRATI"
            Case "110"
                TextBox33.Text = "IL CF PROPRIETARIO È DIVERSO DAL CF DELLA USER"
            Case "111"
                TextBox33.Text = "UTENTE AUTENTICATO ENTRATE NON ATTIVO"
            Case "112"
                TextBox33.Text = "INTERMEDIARIO ENTRATE NON AUTORIZZATO"
            Case "113"
                TextBox33.Text = "PINCODE INCARICANTE ENTRATE NON VALIDO"
            Case "114"
                TextBox33.Text = "INCARICANTE ENTRATE NON ASSOCIATO"
            Case "200"
                ' Code "200" is the last case handled. Any code that is not listed, including
                ' unlisted three-digit values, falls through the Select without changing
                ' TextBox33.
                TextBox33.Text = "ERRORE NELL 'APPLICAZIONE: CONTATTARE L'ASSISTENZA"
        End Select
    End Sub
#End Region

#Region "Selezione Item di DataGrid"
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
#End Region
End Class
