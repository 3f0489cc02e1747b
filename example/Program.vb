Imports GlobalVariablesNamespace

' Sets its arguments in pairs (tenant ID, support team) and prints each change.
Module Program
    Sub Main(args As String())
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine($"{name} changed to {value}"))
        For i = 0 To args.Length - 2 Step 2
            strTenantID = args(i)
            strSupportTeam = args(i + 1)
        Next
        Console.WriteLine($"strTenantID = {strTenantID}, strSupportTeam = {strSupportTeam}")
    End Sub
End Module
