Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

#Region "TAB 2 - Trasmissione Singolo Documento"

    ''' <summary>
    ''' Adds a row to DataGridView2 from the entry fields of Panel1: 1 description, 2 quantity, 3 unit
    ''' price as "12,50", 4 expense-type code. Then the previews, and the total when the document
    ''' goes into the register's list too.
    ''' </summary>
    Private Sub InserisciRigaSingolo()
        DataGridView2.Rows.Add(1)
        DataGridView2(1, DataGridView2.RowCount - 1).Value = TextBox1.Text
        DataGridView2(2, DataGridView2.RowCount - 1).Value = NumericUpDown1.Value
        DataGridView2(3, DataGridView2.RowCount - 1).Value = ControlloDecimali(NumericUpDown2.Value)
        DataGridView2(4, DataGridView2.RowCount - 1).Value = TextBox2.Text
        VisualScontrinoInvio()
        VisualXMLInvio()
        If CheckBox41.Checked = True Then
            CalcolaTotaleSC()
        End If
    End Sub

    ''' <summary>
    ''' The expense-type code is the first two letters of the chosen item, e.g. "AD - Marchio CE".
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        TextBox2.Text = Microsoft.VisualBasic.Left(ComboBox2.Text, 2)
    End Sub

    ''' <summary>
    ''' The operation type: RadioButton1 Inserimento, RadioButton2 Variazione, RadioButton3 Rimborso,
    ''' RadioButton4 Cancellazione. Operazione is shared with the list on TabPage3, which writes the
    ''' listed operation's name into it, so the send sets it again from these buttons.
    ''' </summary>
    Private Sub ImpostaOperazione()
        If RadioButton1.Checked = True Then
            Operazione = "I"
        ElseIf RadioButton2.Checked = True Then
            Operazione = "V"
        ElseIf RadioButton3.Checked = True Then
            Operazione = "R"
        ElseIf RadioButton4.Checked = True Then
            Operazione = "C"
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        ' Both the button being cleared and the one being set raise this; only the set one counts.
        If CType(sender, RadioButton).Checked = True Then
            ImpostaOperazione()
            VisualScontrinoInvio()
            VisualXMLInvio()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        InserisciRigaSingolo()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If DataGridView2.RowCount > 0 Then
            DataGridView2.Rows.Remove(DataGridView2.CurrentRow)
            VisualScontrinoInvio()
            VisualXMLInvio()
            If CheckBox41.Checked = True Then
                CalcolaTotaleSC()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the document. TestoXML is shared with the list's XML (VisualXMLGestione), so it is
    ''' built again first. The operation is recorded only when the send returns an outcome ID.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ImpostaOperazione()
        VisualXMLInvio()
        Me.Cursor = Cursors.WaitCursor
        EsitoID = InvioDati()
        Me.Cursor = Cursors.Default
        If EsitoID <> 0 Then
            SalvaOperazione(EsitoID)
            Resetstart()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Resetstart()
    End Sub

    ''' <summary>
    ''' Confirms the citizen's tax code as Button39 checks the owner's, then refreshes the previews.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If TextBox20.Text.Length = 16 AndAlso controlloCODFISC(TextBox20.Text) = True Then
            MsgBox(TextBox20.Text & vbNewLine & vbNewLine & "Codice Fiscale Corretto.", MsgBoxStyle.Information)
        Else
            MsgBox(TextBox20.Text & vbNewLine & vbNewLine & "Codice Fiscale NON Corretto!", MsgBoxStyle.Exclamation)
        End If
        Button10_Click(sender, e)
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        VisualScontrinoInvio()
        VisualXMLInvio()
    End Sub

#End Region

End Class
