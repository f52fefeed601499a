Namespace ASP
    ''' <summary>
    ''' The HtmlSelect of a priority list whose options are written in the page. Mono's HtmlSelect
    ''' empties its options on every DataBind, even one with no data source, where ASP.NET keeps them;
    ''' the repeaters bind their items, so the options are kept here as ASP.NET keeps them.
    ''' </summary>
    Public Class StaticHtmlSelect
        Inherits System.Web.UI.HtmlControls.HtmlSelect

        Protected Overrides Sub OnDataBinding(ByVal e As EventArgs)
            Dim options(Items.Count - 1) As System.Web.UI.WebControls.ListItem
            Items.CopyTo(options, 0)
            MyBase.OnDataBinding(e)
            If DataSource Is Nothing AndAlso DataSourceID = "" Then Items.AddRange(options)
        End Sub
    End Class
End Namespace
