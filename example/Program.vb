' Prints each change as "name -> value", sets each argument "name=value" on the GlobalVariables
' property of that name, in order, then prints the six properties as "name = value".
Module Program

    Sub Main(args As String())
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine(name & " -> " & value))
        For Each arg As String In args
            Dim i As Integer = arg.IndexOf("="c)
            GetType(GlobalVariables).GetProperty(arg.Substring(0, i)).SetValue(Nothing, arg.Substring(i + 1))
        Next
        For Each p In GetType(GlobalVariables).GetProperties()
            Console.WriteLine(p.Name & " = " & p.GetValue(Nothing))
        Next
    End Sub

End Module
