''' <summary>
''' Applies each key=value argument by assigning gb_Config an updated copy, so the subscriber prints
''' the dictionary after every change.
''' </summary>
Module Program

    Sub Main(args As String())
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine(name & ": " & String.Join(", ", CType(value, Dictionary(Of String, Object)))))
        For Each arg In args
            ' The limit of 2 keeps later equals signs in the value, so "a=b=c" gives the key "a"
            ' and the value "b=c".
            Dim pair = arg.Split("="c, 2)
            Dim config As New Dictionary(Of String, Object)(If(gb_Config, New Dictionary(Of String, Object)))
            config(pair(0)) = pair(1)
            gb_Config = config
        Next
        gb_Config = gb_Config ' the same instance: nobody is told
    End Sub

End Module
