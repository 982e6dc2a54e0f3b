''' <summary>
''' A short example: the settings are set once, anywhere in a program, and a subscriber hears of each change.
''' </summary>
Module Program
    Sub Main()
        SubscribeToPropertyChanged(Sub(name, value) Console.WriteLine($"changed: {name} = {value}"))

        strTenantID = "example-tenant"
        strAppID = "example-app"
        strSiteUrl = "https://example.com/sites/team"
        ' The value it already holds raises nothing, so nothing is printed.
        strAppID = "example-app"
        ' A change of case alone is a change, so it is printed.
        strSiteUrl = "https://example.com/sites/Team"

        Console.WriteLine($"strTenantID = {strTenantID}")
        Console.WriteLine($"strAppID = {strAppID}")
        Console.WriteLine($"strSiteUrl = {strSiteUrl}")
    End Sub
End Module
