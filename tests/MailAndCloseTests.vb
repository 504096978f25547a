Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Posts the mail form and reads the resulting messages from the mailbox folder named by
''' REPORT_MAILBOX. The tests check the To and Cc headers, that the report follows the typed body,
''' and that the form is cleared afterwards. A malformed address must reach the error page and leave
''' no message. The browser-side address and subject checks run under node, and the close button's
''' postback is checked for its history script.
''' </summary>
Public Class MailAndCloseTests

    ''' <summary>Sends the mail form and returns the page that comes back and the messages the stand-in received with that subject.</summary>
    Private Shared Function Send(toField As String, ccField As String, ByRef page As String) As List(Of String)
        ' A new GUID in each subject lets Send pick out this call's message from a mailbox that
        ' every run writes into.
        Dim subject = "Stock " & Guid.NewGuid().ToString("N")
        Dim response = PostBack(NewClient(), ReportUrl("All", "All", "N"),
            "btnSend", "Send", "txtTo", toField, "txtCc", ccField, "txtSubject", subject, "txtBody", "Typed body first")
        page = response.Content.ReadAsStringAsync().Result
        ' Every file in the "new" folder is read, and only those whose text contains this subject
        ' are kept. A successful send should therefore yield exactly one match.
        Return Directory.GetFiles(Path.Combine(Mailbox, "new")).Select(Function(f) File.ReadAllText(f)).
            Where(Function(m) m.Contains("Subject: " & subject)).ToList()
    End Function

    <Fact>
    Public Sub SendMailsTheReportAfterTheTypedBodyAndClearsTheForm()
        Dim page As String = Nothing
        Dim mails = Send("ward@example.test;store@example.test", "audit@example.test", page)

        Dim mail = Assert.Single(mails)
        ' The semicolon-separated To field is expected to come out as a comma-separated header.
        Assert.Matches("(?m)^To: ward@example\.test, store@example\.test\r?$", mail)
        Assert.Matches("(?m)^Cc: audit@example\.test\r?$", mail)
        ' Cutting the mail at the typed body shows that the hospital header and grid come after
        ' it.
        Dim body = mail.Substring(mail.IndexOf("Typed body first"))
        Assert.Contains("Hilltop Test Hospital", body)
        Assert.Contains("|B1|No|31/01/2090|2.00|10.50|21.00", GridRows(body))

        Assert.Contains("<input name=""txtTo"" id=""txtTo"" type=""text"" style=""width: 100%"" value="""" />", page)
        Assert.Contains("<input name=""txtCc"" id=""txtCc"" type=""text"" style=""width: 100%"" value="""" />", page)
        Assert.Matches("<textarea name=""txtBody""[^>]*>\s*</textarea>", page)
    End Sub

    <Fact>
    Public Sub SendWithEmptyCcGoesToToOnly()
        Dim page As String = Nothing
        Dim mail = Assert.Single(Send("ward@example.test", "", page))
        ' Only the To address should appear as a recipient, and an empty Cc field must add no Cc
        ' header.
        Assert.Matches("(?m)^X-RcptTo: ward@example\.test\r?$", mail)
        Assert.DoesNotMatch("(?m)^Cc:", mail)
    End Sub

    <Fact>
    Public Sub MalformedAddressGoesToTheErrorPageAndSendsNothing()
        Dim page As String = Nothing
        ' Send follows the redirect, so page holds the error page. The empty list shows that
        ' nothing was sent.
        Assert.Empty(Send("ward.example.test", "", page))
        Assert.Matches("<title>Error</title></head><body>[^<]*e-mail address", page)
    End Sub

    <Fact>
    Public Sub MailFormChecksAddressListsAndBlankSubject()
        Dim harness = Path.GetTempFileName()
        ' The harness appends code to commonScript.js that replaces alert with a collector and
        ' passes in fake fields with value and focus. Node prints each result plus the collected
        ' alerts as JSON.
        File.WriteAllText(harness, Fetch("javascript/commonScript.js") & "
var alerts = []; alert = function (m) { alerts.push(m); };
function field(v) { return { value: v, focus: function () {} }; }
console.log(JSON.stringify([
  EmailValidation(field('a@x.test;b@x.test'), true), EmailValidation(field(''), false),
  EmailValidation(field(''), true), EmailValidation(field('a@x.test;bad'), false),
  checkBlank(field('  '), 'Mail Subject'), checkBlank(field('S'), 'Mail Subject'), alerts]));")
        Dim node = Process.Start(New ProcessStartInfo("node", harness) With {.RedirectStandardOutput = True})
        Dim output = node.StandardOutput.ReadToEnd()
        node.WaitForExit()
        File.Delete(harness)
        ' A two-address list passes, and so does an empty optional field. An empty required field
        ' fails, a list containing "bad" fails, and a whitespace-only subject fails, while "S"
        ' passes.
        Assert.StartsWith("[true,true,false,false,false,true,[", output)
        Assert.Matches(""",""[^""]*\bbad\b[^""]*"",""[^""]*Mail Subject[^""]*""\]\]", output) ' the alerts name them
    End Sub

    <Fact>
    Public Sub CloseStepsTwoPagesBack()
        Dim response = PostBack(NewClient(), ReportUrl("All", "All", "N"), "imgbtnclose.x", "5", "imgbtnclose.y", "5")
        ' The page is expected to go back two entries, not one.
        Assert.Contains("<script language='javascript'>history.go(-2);</script>", response.Content.ReadAsStringAsync().Result)
    End Sub
End Class
