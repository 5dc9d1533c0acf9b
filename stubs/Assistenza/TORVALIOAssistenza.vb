' Stand-in di TORVALIOAssistenza.exe, il programma di assistenza remota del fornitore che RALRANOR
' scarica all'avvio e lancia da Button13 "Richiedi Assistenza Tecnica". Qui non c'e' nessun tecnico
' da collegare: registra l'avvio in TORVALIOAssistenza.log accanto a se' e termina.
Module Programma
    Sub Main(args As String())
        Dim riga = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " Assistenza richiesta " & String.Join(" ", args)
        System.IO.File.AppendAllText(System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "TORVALIOAssistenza.log"), riga & System.Environment.NewLine)
        System.Console.WriteLine(riga)
    End Sub
End Module
