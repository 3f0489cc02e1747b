Imports GlobalVariablesNamespace
Imports Xunit

' The state is global and handlers stay subscribed: each test listens anew, with its own values.
Public Class GlobalVariablesTests
    ' Keeps each change heard as "NAME=VALUE/what the property reads then".
    Private Shared Function Listen() As List(Of String)
        Dim heard As New List(Of String)
        ' The property is read inside the callback, so each entry shows whether the new value is
        ' already stored when handlers run; the tests expect it is, e.g.
        ' "strTenantID=tenant/tenant".
        SubscribeToPropertyChanged(Sub(name, value) heard.Add($"{name}={value}/{If(name = "strTenantID", strTenantID, strSupportTeam)}"))
        Return heard
    End Function

    <Fact>
    Public Sub TenantIDIsStoredAndHeard()
        Dim heard = Listen()
        strTenantID = "tenant"
        Assert.Equal({"strTenantID=tenant/tenant"}, heard)
    End Sub

    <Fact>
    Public Sub SupportTeamIsStoredAndHeard()
        Dim heard = Listen()
        strSupportTeam = "team"
        Assert.Equal({"strSupportTeam=team/team"}, heard)
    End Sub

    <Fact>
    Public Sub OneCallbackSubscribedTwiceHearsTwice()
        Dim heard As New List(Of Object)
        Dim callback As Action(Of String, Object) = Sub(name, value) heard.Add(value)
        SubscribeToPropertyChanged(callback)
        ' Subscribing the same delegate again adds a second call rather than being ignored, so one
        ' assignment gives two entries.
        SubscribeToPropertyChanged(callback)
        strSupportTeam = "twice"
        Assert.Equal({"twice", "twice"}, heard)
    End Sub

    <Fact>
    Public Sub OnlyRealChangesAreHeardAndCaseCounts()
        ' These run before Listen, so only later assignments are heard; repeating the same string
        ' or Nothing stays silent, while "ABC" differs from "abc" only by case and is heard.
        strTenantID = "abc"
        strSupportTeam = Nothing
        Dim heard = Listen()
        strTenantID = "abc"
        strSupportTeam = Nothing
        Assert.Empty(heard)
        strTenantID = "ABC"
        Assert.Equal({"strTenantID=ABC/ABC"}, heard)
    End Sub
End Class
