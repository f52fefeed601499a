''' <summary>The jobs of the page, each run as a user runs it, over HTTP on the tests' own site.</summary>
<Collection("Site")>
Public Class PageTests
    Private ReadOnly _site As Site

    Public Sub New(ByVal site As Site)
        _site = site
    End Sub

    <Fact>
    Public Sub OpensWithItsForm()
        Dim page As Browser = New Browser().Open("")
        Assert.Equal(200, page.Status)
        Assert.Contains("<form method=""post""", page.Html)
        Assert.Contains("id=""DischargeRequest""", page.Html)
        Assert.Contains("<title>Book Theatre</title>", page.Html)
    End Sub
End Class
