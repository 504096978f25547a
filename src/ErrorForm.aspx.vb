''' <summary>
''' Error page that the report pages redirect to with the failure's message in ViewString:
''' the database's, the report's or a mail send's.
''' Page_Load is wired by name (AutoEventWireup), so it has no Handles clause.
''' </summary>
Public Class ErrorForm
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Write("<html><head><title>Error</title></head><body>" & Server.HtmlEncode(Request.QueryString("ViewString")) & "</body></html>")
    End Sub
End Class
