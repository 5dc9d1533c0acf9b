' Stand-in di TORVALIOAggiornamentiRALRANOR.exe, il programma di aggiornamento del fornitore che
' RALRANOR scarica all'avvio e lancia da AutoAGG (dopo che V.txt ha offerto una versione nuova),
' chiudendosi subito dopo. Qui non c'e' nessun pacchetto da installare: registra l'avvio in
' TORVALIOAggiornamentiRALRANOR.log accanto a se' e termina.
Module Programma
    Sub Main(args As String())
        Dim riga = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " Aggiornamento richiesto " & String.Join(" ", args)
        System.IO.File.AppendAllText(System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "TORVALIOAggiornamentiRALRANOR.log"), riga & System.Environment.NewLine)
        System.Console.WriteLine(riga)
    End Sub
End Module
