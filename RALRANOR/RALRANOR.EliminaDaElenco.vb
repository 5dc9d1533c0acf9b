Imports System.Data.OleDb
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the selected receipt out of the list on TabPage3: all its lines get Cancellato=1, and
    ''' RiempiLista shows only Cancellato=0. The operations sent for it stay recorded.
    ''' </summary>
    Private Sub ElinimaDaElenco()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Column 7 of the list holds the receipt's IDLista.
        Dim SqlStr As String = "UPDATE StoricoListaVendite SET Cancellato=1 WHERE IDLista=?"
        Dim Comando As New OleDbCommand(SqlStr, objConnection)
        Comando.Parameters.AddWithValue("@IDLista", DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value)
        Comando.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
