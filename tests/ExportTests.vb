Imports System.Net
Imports Xunit

''' <summary>
''' Drives the report page's Excel and Word export buttons through PostBack and checks the
''' attachment headers, content type and grid rows that come back. It also renames the hospital
''' table to make the export's query fail, then follows the redirect to the error page and checks
''' the message there. The rename is undone in a Finally block, and the tests run one at a time,
''' because every other test reads that table.
''' </summary>
Public Class ExportTests

    ''' <summary>
    ''' NonValidated returns the header exactly as sent, so the unquoted filename, with its spaces,
    ''' can be compared as a plain string.
    ''' </summary>
    Private Shared Function Disposition(response As Net.Http.HttpResponseMessage) As String
        Return response.Content.Headers.NonValidated("Content-Disposition").ToString()
    End Function

    <Fact>
    Public Sub ExcelExportHoldsHeaderGridAndPrintedUser()
        ' A browser posts an image button's click as name.x and name.y. PostBack adds these to the
        ' page's hidden fields, so the page handles the post as a click on btnXls.
        Dim response = PostBack(NewClient(), ReportUrl("All", "All", "N", "clerk7"), "btnXls.x", "5", "btnXls.y", "5")
        Dim body = response.Content.ReadAsStringAsync().Result

        ' The space before ".xls" comes from the banner text "Stock In Hand Report ", which ends
        ' in a space.
        Assert.Equal("attachment; filename=Stock In Hand Report .xls", Disposition(response))
        Assert.Equal("application/vnd.ms-excel", response.Content.Headers.ContentType.MediaType)
        Assert.Contains("<b>Hilltop Test Hospital</b><br />Line One-Line Two-Line Three<br />555-0100", body)
        Assert.Contains("<b>Stock In Hand Report </b>", body)
        Dim rows = GridRows(body)
        Assert.Contains("|B1|No|31/01/2090|2.00|10.50|21.00", rows)
        ' 63.00 is the sum of the three unexpired batch values: 21.00 + 12.00 + 30.00.
        Assert.Contains("*** Grand Total ***|63.00", rows)
        Assert.Contains("Printed User : clerk7", body)
    End Sub

    <Fact>
    Public Sub WordExportNamesADocFileOfWordsType()
        Dim response = PostBack(NewClient(), ReportUrl("All", "All", "N", "clerk7"), "imgbtnword.x", "5", "imgbtnword.y", "5")

        Assert.Equal("attachment; filename=Stock In Hand Report .doc", Disposition(response))
        Assert.Equal("application/msword", response.Content.Headers.ContentType.MediaType)
        Assert.Contains("|S1|No|31/12/2092|1.50|20.00|30.00", GridRows(response.Content.ReadAsStringAsync().Result))
    End Sub

    <Fact>
    Public Sub FailingHospitalQueryLeadsToTheErrorPage()
        ' With the table renamed, the page's hospital query fails. The Finally block renames it
        ' back even when an assertion throws.
        RunSql("RENAME TABLE hospital TO hospital_away")
        Try
            ' Redirects are not followed, so the 302 response and its Location header can be
            ' checked before the error page is fetched.
            Dim client = NewClient(followRedirects:=False)
            Dim response = PostBack(client, ReportUrl("All", "All", "N"), "btnXls.x", "5", "btnXls.y", "5")
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Dim location = response.Headers.Location.OriginalString
            Assert.Matches("^/?ErrorForm\.aspx\?ViewString=", location)

            Dim errorPage = client.GetStringAsync(location).Result
            ' The error page HTML-encodes ViewString, so the database's apostrophes arrive as
            ' &#39;. Assert.Single then requires the message to appear exactly once.
            Dim message = "Table &#39;hospital.hospital&#39; doesn&#39;t exist"
            Assert.Single(Text.RegularExpressions.Regex.Matches(errorPage, message))

            ' The table is still renamed here. A plain GET of the report is expected to render
            ' normally rather than redirect, with this name in lblHotel.
            Assert.Equal("Riverside Care Centre", LabelText(Fetch(ReportUrl("All", "All", "N")), "lblHotel"))
        Finally
            RunSql("RENAME TABLE hospital_away TO hospital")
        End Try
    End Sub
End Class
