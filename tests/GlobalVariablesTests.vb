''' <summary>
''' The module's state lasts for the whole run and a subscription can't be removed, so each test
''' uses values that no other test uses, and the tests stay in one class, which xunit runs in sequence.
''' </summary>
Public Class GlobalVariablesTests
    Private Shared Function ReadSetting(name As String) As Object
        Return GetType(GlobalVariables).GetProperty(name).GetValue(Nothing)
    End Function

    <Fact>
    Public Sub EachSettingStartsAsNothingAndRaisesItsOwnNameAndNewValue()
        ' Only strSiteUrl is set by another test, which may run first.
        For Each name In {"strTenantID", "strSupportTeam", "strAppID", "strDriveName", "strAppSecretCredentialName"}
            Assert.Null(ReadSetting(name))
        Next

        Dim seen As New List(Of String)
        SubscribeToPropertyChanged(Sub(name, value) seen.Add($"{name}={value}, reads {ReadSetting(name)}"))
        strTenantID = "tenant-1"
        strSupportTeam = "team-1"
        strAppID = "app-1"
        strDriveName = "drive-1"
        strAppSecretCredentialName = "secret-1"
        strSiteUrl = "https://site-1"

        Assert.Equal({"strTenantID=tenant-1, reads tenant-1", "strSupportTeam=team-1, reads team-1",
                      "strAppID=app-1, reads app-1", "strDriveName=drive-1, reads drive-1",
                      "strAppSecretCredentialName=secret-1, reads secret-1",
                      "strSiteUrl=https://site-1, reads https://site-1"}, seen)
    End Sub

    <Fact>
    Public Sub OnlyRealChangesReachEverySubscriptionInOrder()
        Dim calls As New List(Of String)
        Dim second As Action(Of String, Object) = Sub(name, value) calls.Add($"second {value}")
        SubscribeToPropertyChanged(Sub(name, value) calls.Add($"first {value}"))
        SubscribeToPropertyChanged(second)
        SubscribeToPropertyChanged(second)

        strSiteUrl = "https://rules"
        strSiteUrl = "https://rules"
        strSiteUrl = "https://RULES"

        Assert.Equal({"first https://rules", "second https://rules", "second https://rules",
                      "first https://RULES", "second https://RULES", "second https://RULES"}, calls)
    End Sub

    <Fact>
    Public Sub SetIfChangedWritesTheFieldOnlyOnAChange()
        Dim field As String = Nothing
        Assert.False(SetIfChanged(Nothing, field))
        Assert.True(SetIfChanged("new", field))
        Assert.Equal("new", field)
    End Sub
End Class
