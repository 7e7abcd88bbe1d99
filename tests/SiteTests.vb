' The page tests share one site and one database: they run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SiteTests
    <Fact>
    Public Sub ErrorPageAnswersThroughTheFastCgiHost()
        Dim page As WebPage = New Browser().Get("/Includes/TTErrPage.aspx")
        Assert.Contains("An error occurred", page.Html)
        Assert.True(page.Fields.ContainsKey("__VIEWSTATE"))
    End Sub
End Class
