Imports System.Reflection

''' <summary>
''' Aiuti dei test: avvio del form, accesso ai membri privati, risposte automatiche ai messaggi,
''' SQL sul Database.mdb attraverso le classi OleDb del programma.
''' </summary>
Public Module Aiuto
    ''' <summary>Risposte da dare, in ordine, ai messaggi; vuota: No (o Annulla).</summary>
    Public Risposte As New Queue(Of DialogResult)
    ''' <summary>Testi dei messaggi mostrati.</summary>
    Public Messaggi As New List(Of String)
    Private WithEvents Orologio As Timer
    Private Const Tutti As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub Verifica(condizione As Boolean, messaggio As String)
        If Not condizione Then Throw New Exception("Verifica non riuscita: " & messaggio)
    End Sub

    ''' <summary>Crea il form, lo mostra (Load e Shown) e attende la fine di Shown.</summary>
    Public Function NuovoForm() As Global.RALRANOR.RALRANOR
        AvviaRisposte()
        Dim f As New Global.RALRANOR.RALRANOR
        Dim mostrato As Boolean = False
        AddHandler f.Shown, Sub() mostrato = True
        f.Show()
        Dim limite As Date = Now.AddMinutes(3)
        While Not mostrato AndAlso Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Verifica(mostrato, "Shown non eseguito")
        Attendi(300)
        Return f
    End Function

    ''' <summary>Elabora i messaggi della finestra per il tempo indicato (ms).</summary>
    Public Sub Attendi(ms As Integer)
        Dim limite As Date = Now.AddMilliseconds(ms)
        While Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>Attende (massimo 2 minuti) che la condizione sia vera, elaborando i messaggi.</summary>
    Public Sub AttendiChe(condizione As Func(Of Boolean), messaggio As String)
        Dim limite As Date = Now.AddMinutes(2)
        While Not condizione() AndAlso Now < limite
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Verifica(condizione(), messaggio)
    End Sub

    ''' <summary>Chiama un metodo (anche privato) del form.</summary>
    Public Function Chiama(f As Object, nome As String, ParamArray argomenti() As Object) As Object
        Dim m = f.GetType().GetMethods(Tutti).First(Function(x) x.Name = nome AndAlso x.GetParameters().Length = argomenti.Length)
        Try
            Return m.Invoke(f, argomenti)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>Legge un controllo o un campo (anche privato) del form.</summary>
    Public Function Campo(f As Object, nome As String) As Object
        Dim p = f.GetType().GetProperty(nome, Tutti)
        If p IsNot Nothing Then Return p.GetValue(f, Nothing)
        Return f.GetType().GetField(nome, Tutti).GetValue(f)
    End Function

    Public Sub Imposta(f As Object, nome As String, valore As Object)
        Dim p = f.GetType().GetProperty(nome, Tutti)
        If p IsNot Nothing Then p.SetValue(f, valore, Nothing) Else f.GetType().GetField(nome, Tutti).SetValue(f, valore)
    End Sub

    ''' <summary>Solleva l'evento Click del controllo, come un clic dell'utente (anche su una scheda non visibile).</summary>
    Public Sub Clicca(f As Object, nome As String)
        Dim c As Control = Campo(f, nome)
        GetType(Control).GetMethod("OnClick", Tutti).Invoke(c, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Esegue una query su Database.mdb con parametri ?; restituisce le righe di una SELECT.</summary>
    Public Function Sql(query As String, ParamArray valori() As Object) As List(Of Object())
        Dim programma = GetType(Global.RALRANOR.RALRANOR).Assembly
        Dim conn As Object = Activator.CreateInstance(programma.GetType("System.Data.OleDb.OleDbConnection"), New Object() {"Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False"})
        Dim righe As New List(Of Object())
        conn.Open()
        Try
            Dim cmd As Object = Activator.CreateInstance(programma.GetType("System.Data.OleDb.OleDbCommand"), New Object() {query, conn})
            For Each v In valori
                cmd.Parameters.AddWithValue("?", v)
            Next
            If Not query.TrimStart().StartsWith("SELECT", StringComparison.OrdinalIgnoreCase) Then
                cmd.ExecuteNonQuery()
                Return righe
            End If
            Dim reader As Object = cmd.ExecuteReader()
            While reader.Read()
                Dim riga As New List(Of Object)
                Try
                    Do
                        riga.Add(reader.Item(riga.Count))
                    Loop
                Catch ex As IndexOutOfRangeException
                End Try
                righe.Add(riga.ToArray())
            End While
            reader.Close()
        Finally
            conn.Close()
        End Try
        Return righe
    End Function

    Private Sub AvviaRisposte()
        If Orologio Is Nothing Then
            Orologio = New Timer With {.Interval = 50}
            Orologio.Start()
        End If
    End Sub

    ''' <summary>Chiude ogni finestra di messaggio aperta, ne registra il testo e risponde.</summary>
    Private Sub Orologio_Tick(sender As Object, e As EventArgs) Handles Orologio.Tick
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If finestra.GetType().Name.Contains("MessageBox") Then
                Dim testo = finestra.GetType().GetField("msgbox_text", Tutti)
                Messaggi.Add(If(testo Is Nothing, finestra.Text, CStr(testo.GetValue(finestra))))
                finestra.DialogResult = If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.No)
            End If
        Next
    End Sub

    ''' <summary>Dopo ogni test: chiude i form rimasti e svuota risposte e messaggi.</summary>
    Public Sub Pulisci()
        For Each finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Try
                Risposte.Clear()
                finestra.Close()
            Catch
            End Try
        Next
        Attendi(100)
        Risposte.Clear()
        Messaggi.Clear()
    End Sub
End Module
