Imports System.Data.OleDb
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "TAB 11 - Elenco del Registratore di Cassa"

    ''' <summary>
    ''' Fills DataGridView6 from the register's table with the filters of Panel17 (status), Panel18
    ''' (tax code), Panel19 (period) and Panel33 (number, device, total). Columns: 0 ID, 1 tax code,
    ''' 2 date, 3 number, 4 device, 5 total, 6 status, 7 operation date, 8 protocol, 9 outcome code.
    ''' </summary>
    Private Sub RiempiListaDaTABCassa()
        ' Selezionabile stays 0 while the grid is being filled and is set back to 1 at the end.
        Selezionabile = 0
        DataGridView6.Rows.Clear()

        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Comando As New OleDbCommand()
        Dim Selezione As String = ""
        ' Both status boxes cleared leave no rows.
        If CheckBox11.Checked = False Then
            Selezione = Selezione & " AND Inviato=0"
        End If
        If CheckBox14.Checked = False Then
            Selezione = Selezione & " AND Inviato<>0"
        End If
        If CheckBox42.Checked = True Then
            Selezione = Selezione & " AND CodiceFiscale=?"
            Comando.Parameters.AddWithValue("@CodiceFiscale", TextBox52.Text)
        End If
        If RadioButton13.Checked = True Then
            Selezione = Selezione & " AND DataEmissione>=? AND DataEmissione<?"
            Comando.Parameters.Add("@Dal", OleDbType.Date).Value = New Date(NumericUpDown4.Value, 1, 1)
            Comando.Parameters.Add("@Al", OleDbType.Date).Value = New Date(NumericUpDown4.Value + 1, 1, 1)
        End If
        If RadioButton12.Checked = True Then
            Selezione = Selezione & " AND DataEmissione>=? AND DataEmissione<=?"
            Comando.Parameters.Add("@Dal", OleDbType.Date).Value = DateTimePicker4.Value.Date
            Comando.Parameters.Add("@Al", OleDbType.Date).Value = DateTimePicker7.Value.Date
        End If
        If CheckBox19.Checked = True Then
            Selezione = Selezione & " AND NumeroDocumento=?"
            Comando.Parameters.AddWithValue("@NumeroDocumento", TextBox64.Text)
        End If
        If CheckBox20.Checked = True Then
            Selezione = Selezione & " AND NumeroDispositivo=?"
            Comando.Parameters.AddWithValue("@NumeroDispositivo", TextBox67.Text)
        End If
        If CheckBox33.Checked = True Then
            Selezione = Selezione & " AND TotaleLMN=?"
            Comando.Parameters.AddWithValue("@TotaleLMN", CDbl(NumericUpDown7.Value))
        End If

        ' The table name is joined into the SQL because OleDb parameters carry only values.
        Comando.CommandText = "SELECT ID, CodiceFiscale, DataEmissione, NumeroDocumento, NumeroDispositivo, TotaleLMN, Inviato, DataOperazione, Protocollo, CodEsito FROM " & TabCassa & " WHERE 1=1" & Selezione & " ORDER BY ID"
        Comando.Connection = objConnection
        Dim Lettore As OleDbDataReader = Comando.ExecuteReader()
        Dim rw As Integer
        While Lettore.Read()
            ' "Solo C.F. Formalmente Errati" keeps only the tax codes that Button39 calls wrong.
            If CheckBox43.Checked = True AndAlso Lettore(1).ToString.Length = 16 AndAlso controlloCODFISC(Lettore(1).ToString) = True Then
                Continue While
            End If
            rw = DataGridView6.Rows.Add(1)
            DataGridView6.Item(0, rw).Value = Lettore(0)
            DataGridView6.Item(1, rw).Value = Lettore(1).ToString
            DataGridView6.Item(2, rw).Value = Mid(Lettore(2).ToString, 1, 10)
            DataGridView6.Item(3, rw).Value = Lettore(3).ToString
            DataGridView6.Item(4, rw).Value = Lettore(4).ToString
            DataGridView6.Item(5, rw).Value = ControlloDecimali(Lettore(5))
            If Val(Lettore(6).ToString) = 0 Then
                DataGridView6.Item(6, rw).Value = "Da Inoltrare"
            Else
                DataGridView6.Item(6, rw).Value = "Inoltrato"
            End If
            DataGridView6.Item(7, rw).Value = Mid(Lettore(7).ToString, 1, 10)
            DataGridView6.Item(8, rw).Value = Lettore(8).ToString
            DataGridView6.Item(9, rw).Value = Lettore(9).ToString
            ' Same colours as the cancellation list: E or S red, W blue, D orange, else green.
            If Lettore(9).ToString.Contains("E") Or Lettore(9).ToString.Contains("S") Then
                DataGridView6.Item(9, rw).Style.ForeColor = Color.Red
            ElseIf Lettore(9).ToString.Contains("W") Then
                DataGridView6.Item(9, rw).Style.ForeColor = Color.Blue
            ElseIf Lettore(9).ToString.Contains("D") Then
                DataGridView6.Item(9, rw).Style.ForeColor = Color.Orange
            Else
                DataGridView6.Item(9, rw).Style.ForeColor = Color.Green
            End If
        End While
        Lettore.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Selezionabile = 1
    End Sub

    ''' <summary>
    ''' Selecting a row fills the selection boxes (ID, status, protocol, outcome code) and the edit
    ''' fields, the XML of that row (the cancellation in the cancellation view, else the inserimento)
    ''' and its receipt.
    ''' </summary>
    Private Sub DataGridView6_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView6.CellClick
        ' CurrentRow is read below, so an empty grid or one being filled must not reach it.
        If Selezionabile = 1 And DataGridView6.RowCount > 0 Then
            TextBox55.Text = DataGridView6.Item(0, DataGridView6.CurrentRow.Index).Value & ""
            TextBox56.Text = DataGridView6.Item(6, DataGridView6.CurrentRow.Index).Value & ""
            TextBox54.Text = DataGridView6.Item(8, DataGridView6.CurrentRow.Index).Value & ""
            TextBox58.Text = DataGridView6.Item(9, DataGridView6.CurrentRow.Index).Value & ""
            ImpostaSelezioneRiga()
            If CheckBox35.Checked = True Then
                MostraXMLRCHperCancellazioneMultiplo(DataGridView6.CurrentRow.Index)
            Else
                MostraXMLRCHperInserimentoMultiplo(DataGridView6.CurrentRow.Index)
            End If
            MostraScontrinoRCH(DataGridView6.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' Runs one UPDATE or DELETE on the register's table for the row with the given ID.
    ''' </summary>
    Private Sub AggiornaRigaCassa(ByVal SqlStr As String, ByVal Valore As Object, ByVal ID As Object)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando As New OleDbCommand(SqlStr, objConnection)
        If Valore IsNot Nothing Then
            Comando.Parameters.AddWithValue("@Valore", Valore)
        End If
        Comando.Parameters.AddWithValue("@ID", ID)
        Comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets "Inoltrato" or "Da Inoltrare" on the selected row, or with "Tutti" on every row of the
    ''' list. A row sent through the service, which has a protocol, is never changed.
    ''' </summary>
    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        Dim Inviato As Integer = 0
        If RadioButton22.Checked = True Then
            Inviato = 1
        End If
        If CheckBox45.Checked = True Then
            For i As Integer = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(8, i).Value = "" Then
                    AggiornaRigaCassa("UPDATE " & TabCassa & " SET Inviato=? WHERE ID=?", Inviato, DataGridView6.Item(0, i).Value)
                End If
            Next
        Else
            If TextBox56.Text = "" Then
                MsgBox("Nessun Documento Selezionato!", 48 + 0)
                Exit Sub
            End If
            If TextBox54.Text <> "" Then
                MsgBox("Attenzione! Non è possibile modificare un documento già trasmesso!!!", 16 + 0)
                Exit Sub
            End If
            AggiornaRigaCassa("UPDATE " & TabCassa & " SET Inviato=? WHERE ID=?", Inviato, TextBox55.Text)
        End If
        RiempiListaDaTABCassa()
    End Sub

    ''' <summary>
    ''' Sets the device of every listed row still to send.
    ''' </summary>
    Private Sub Button50_Click(sender As Object, e As EventArgs) Handles Button50.Click
        If IsNumeric(TextBox75.Text) = False Then
            MsgBox("Dispositivo non valido!", 48 + 0)
            Exit Sub
        End If
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                AggiornaRigaCassa("UPDATE " & TabCassa & " SET NumeroDispositivo=? WHERE ID=?", TextBox75.Text, DataGridView6.Item(0, i).Value)
            End If
        Next
        RiempiListaDaTABCassa()
    End Sub

    ''' <summary>
    ''' Deletes every listed row still to send, after a confirmation.
    ''' </summary>
    Private Sub Button51_Click(sender As Object, e As EventArgs) Handles Button51.Click
        If MsgBox("Eliminare Definitivamente tutti i documenti 'Da Inoltrare' dell'elenco?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                AggiornaRigaCassa("DELETE * FROM " & TabCassa & " WHERE ID=?", Nothing, DataGridView6.Item(0, i).Value)
            End If
        Next
        RiempiListaDaTABCassa()
    End Sub

    ''' <summary>
    ''' Puts the text of TextBox82 before (1) or after (2) the document number of every listed row
    ''' still to send, or takes it out of the number (3).
    ''' </summary>
    Private Sub ModificaNumerazione(ByVal Modo As Integer)
        If CheckBox18.Checked = True Then
            TabCassa = "StoricoTempIxvero"
        End If
        Dim Numero As String
        For i As Integer = 0 To DataGridView6.RowCount - 1
            If DataGridView6.Item(6, i).Value = "Da Inoltrare" Then
                Numero = DataGridView6.Item(3, i).Value
                Select Case Modo
                    Case 1
                        Numero = TextBox82.Text & Numero
                    Case 2
                        Numero = Numero & TextBox82.Text
                    Case 3
                        Numero = Replace(Numero, TextBox82.Text, "")
                End Select
                AggiornaRigaCassa("UPDATE " & TabCassa & " SET NumeroDocumento=? WHERE ID=?", Numero, DataGridView6.Item(0, i).Value)
            End If
        Next
        RiempiListaDaTABCassa()
    End Sub

    Private Sub Button63_Click(sender As Object, e As EventArgs) Handles Button63.Click
        ModificaNumerazione(1)
    End Sub

    Private Sub Button65_Click(sender As Object, e As EventArgs) Handles Button65.Click
        ModificaNumerazione(2)
    End Sub

    Private Sub Button66_Click(sender As Object, e As EventArgs) Handles Button66.Click
        ModificaNumerazione(3)
    End Sub

    Private Sub CheckBox34_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox34.CheckedChanged
        CheckBox35.Visible = CheckBox34.Checked
    End Sub

#End Region

End Class
