<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartPageTests
    <Fact>
    Public Sub StartPageShowsTodaysClockTheNumberBoxAndTheSearchButton()
        Dim site As New SiteClient
        site.Open("")
        ' The clock label must start with today's date as yyyy/MM/dd followed by a space. Whatever
        ' follows is not checked.
        Assert.StartsWith(Date.Today.ToString("yyyy/MM/dd") & " ", site.Text("lblCDate"))
        Assert.Equal("text", SiteClient.Attribute(site.Control("TxtPhoneNumber"), "type"))
        Assert.Equal("Search", SiteClient.Attribute(site.Control("Button2"), "value"))
    End Sub
End Class
