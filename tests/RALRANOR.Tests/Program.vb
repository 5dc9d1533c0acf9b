Imports System.Reflection

''' <summary>
''' Esegue ogni metodo pubblico senza parametri delle classi *Tests sul thread principale e
''' stampa per ultima la riga "N passed, N failed". Argomenti facoltativi: Classe o Classe.Metodo;
''' --classi elenca le classi di test.
''' </summary>
Module Program
    <STAThread>
    Function Main(args As String()) As Integer
        Dim passati As Integer = 0, falliti As Integer = 0
        Dim classi = GetType(Program).Assembly.GetTypes().Where(Function(t) t.IsPublic AndAlso t.Name.EndsWith("Tests")).OrderBy(Function(t) t.Name)
        If args.Length = 1 AndAlso args(0) = "--classi" Then
            For Each t In classi
                Console.WriteLine(t.Name)
            Next
            Return 0
        End If
        For Each t In classi
            For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly).Where(Function(x) x.GetParameters().Length = 0).OrderBy(Function(x) x.MetadataToken)
                Dim nome As String = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) a = t.Name OrElse a = nome) Then Continue For
                Console.WriteLine("-- " & nome)
                Try
                    m.Invoke(Activator.CreateInstance(t), Nothing)
                    passati += 1
                    Console.WriteLine("   ok")
                Catch ex As TargetInvocationException
                    falliti += 1
                    Console.WriteLine("   FALLITO: " & ex.InnerException.ToString())
                Finally
                    Aiuto.Pulisci()
                End Try
            Next
        Next
        Console.WriteLine(passati & " passed, " & falliti & " failed")
        ' Exit non aspetta i thread lasciati dai form (Mono a volte non termina da solo).
        Environment.Exit(If(falliti = 0, 0, 1))
        Return 0
    End Function
End Module
