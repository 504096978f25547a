' Builds, in code, the complete control tree of a printable stock-in-hand report page. The tree
' holds an HTML head with styles and scripts, a toolbar of export, mail, print and close buttons,
' and a mail form inside a partial-update panel. It also holds a report table whose heading
' labels, data grid, footer labels and hidden fields are created without any text.
' FrameworkInitialize calls BuildControlTree, which appends BuildHead1 and
' BuildSupplierwissesales; the form builder calls BuildDivmaincontent, which calls the toolbar
' builders, BuildScriptManager1, BuildUpdatePanel and BuildTrdetail in that order. Most builders
' create one control, store it in the page field of the same name, set its attributes and return
' it for the caller to append between literal chunks of markup, so the append order is the render
' order. The mail form's controls are built later, only when the UpdatePanel instantiates its
' content template.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' The page class for the stock-in-hand report view. It inherits its fields and behaviour from
    ''' StockInHandReportView and adds the construction of the control tree plus a few framework
    ''' overrides. Implementing IRequiresSessionState makes ASP.NET load read-write session state
    ''' for every request to this page.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class stockinhandreportview_aspx
        Inherits Global.StockInHandReportView
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Runs before any of the tree is built, so the path and timeout are in place before
        ''' FrameworkInitialize.
        ''' </summary>
        Public Sub New()
            ' The app-relative path is what the page resolves "~/Image/..." image URLs against,
            ' and it is the path the page reports as its own; keep it equal to the page's real
            ' location.
            Me.AppRelativeVirtualPath = "~/StockInHandReportView.aspx"
            ' ScriptTimeout is measured in seconds and applies to the whole current request.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False means methods in the base class named like Page_Load are not hooked up
        ''' to page events by name; such a handler runs only if it is wired with Handles or
        ''' AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Literals placed inside a template are made through this helper, so each one records this
        ''' page as its TemplateControl, the same as the inputs created in the mail template.
        ''' Top-level literals outside templates are plain LiteralControl instances instead.
        ''' </summary>
        Private Function CreateTemplateLiteral(text As String) As LiteralControl
            Dim literal As New LiteralControl(text)
            literal.TemplateControl = Me
            Return literal
        End Function

        ''' <summary>
        ''' Link to the report stylesheet. The href is relative, so it resolves against the page's
        ''' own folder. The link gets no ID and no page field, so code can reach it only through the
        ''' head's Controls collection.
        ''' </summary>
        Private Function BuildStyleSheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "stylesheet/StyleReport.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("rel", "Stylesheet")
            Return link
        End Function

        ''' <summary>
        ''' Stylesheet link for the date-time picker. BuildHead1 appends it after the first block of
        ''' inline scripts, so it loads between the two script groups.
        ''' </summary>
        Private Function BuildDatePickerLink() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            link.Href = "jquery-ui/datepicker/jquery.datetimepicker.css"
            Return link
        End Function

        ''' <summary>
        ''' Builds the server-side head and stores it in Head1 before any children are added, so the
        ''' field is set even while the head is being filled. The children render in the order they
        ''' are appended: an empty title, the report stylesheet, the first block of styles and
        ''' scripts, the picker stylesheet, and then the picker scripts with ValidateMail.
        ''' </summary>
        Private Function BuildHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            ' An empty HtmlTitle gives the page a title element, which Page.Title can fill at run
            ' time.
            parser.AddParsedSubObject(New HtmlTitle())
            parser.AddParsedSubObject(BuildStyleSheetLink())
            ' The thead and tfoot rules keep those rows as header and footer groups, which lets
            ' browsers repeat the report's heading and footer on every printed page when the table
            ' in Trdetail spans pages. The .grdhead colours match the values that
            ' ApplyGridHeaderStyle sets on the grid. ShowMail(true) reveals #divMail with a slow
            ' jQuery animation, and ShowMail(false) hides it again; imgMail and the Cancel button
            ' in the mail form are the two callers.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "    <style type=""text/css"">" & vbCrLf &
                "        thead {" & vbCrLf &
                "            display: table-header-group;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        tfoot {" & vbCrLf &
                "            display: table-footer-group;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        #divColumnDtls {" & vbCrLf &
                "            font-family: Arial,Tahoma;" & vbCrLf &
                "            padding: 10px;" & vbCrLf &
                "            background-color: White;" & vbCrLf &
                "            border: 1px solid gray;" & vbCrLf &
                "            text-align: center;" & vbCrLf &
                "            moz-border-radius: 0px 0px 5px 5px;" & vbCrLf &
                "            -webkit-border-radius: 0px 0px 5px 5px;" & vbCrLf &
                "            border-radius: 0px 0px 5px 5px;" & vbCrLf &
                "            -moz-box-shadow: 0 5px 15px hsla(0, 0%, 46%, 0.97);" & vbCrLf &
                "            -webkit-box-shadow: 0 5px 15px hsla(0, 0%, 46%, 0.97);" & vbCrLf &
                "            box-shadow: 0 5px 15px hsla(0, 0%, 46%, 0.97);" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        .grdhead {" & vbCrLf &
                "            Color: Black;" & vbCrLf &
                "            background-color: #94C5F7;" & vbCrLf &
                "            font-weight: bold;" & vbCrLf &
                "            border-color: #BBD8FF;" & vbCrLf &
                "            font-family: Arial,verdana,Tahoma;" & vbCrLf &
                "            Font-Size: 13px;" & vbCrLf &
                "            Height: 40px;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        .grdheader {" & vbCrLf &
                "            height: 30px;" & vbCrLf &
                "            color: Black;" & vbCrLf &
                "            white-space: pre;" & vbCrLf &
                "            border: 1px solid #BBD8FF;" & vbCrLf &
                "            font-family: Arial,Tahoma;" & vbCrLf &
                "            font-weight: bold;" & vbCrLf &
                "            font-size: 11px;" & vbCrLf &
                "            background-color: #DAE8FA;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        .grdheader1 {" & vbCrLf &
                "            height: 30px;" & vbCrLf &
                "            color: Black;" & vbCrLf &
                "            padding: 4px;" & vbCrLf &
                "            border: 1px solid #BBD8FF;" & vbCrLf &
                "            font-family: Arial,Tahoma;" & vbCrLf &
                "            font-weight: bold;" & vbCrLf &
                "            font-size: 11px;" & vbCrLf &
                "            background-color: White;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        #divColumnDtls table {" & vbCrLf &
                "            border: 1px solid #E4DDDD;" & vbCrLf &
                "            padding: 5px;" & vbCrLf &
                "            margin: 5px;" & vbCrLf &
                "        }" & vbCrLf &
                vbCrLf &
                "        " & vbCrLf &
                vbCrLf &
                "        .headwise {" & vbCrLf &
                "            background-color: #E0F0FF;" & vbCrLf &
                "            font-weight: bold;" & vbCrLf &
                "            font-size: 14px;" & vbCrLf &
                "        }" & vbCrLf &
                "    </style>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../jquery-ui/js/jquery-1.4.4.min.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../jquery-ui/js/jquery-ui-1.8.8.custom.min.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""../javascript/commonScript.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""javascript/jquery.js""></script>" & vbCrLf &
                "    <script language=""javascript"" type=""text/javascript"">" & vbCrLf &
                "        function ShowMail(bShow) {" & vbCrLf &
                "            if (bShow == true) {" & vbCrLf &
                "                $(""#divMail"").show(""slow"");" & vbCrLf &
                "            }" & vbCrLf &
                "            else {" & vbCrLf &
                "                $(""#divMail"").hide(""slow"");" & vbCrLf &
                "            }" & vbCrLf &
                "        }" & vbCrLf &
                "        //function link(RetNo, Nsubmenuid,oucode,slno) {" & vbCrLf &
                "        //    var url = ""MedicineReturnItemDetail.aspx?""" & vbCrLf &
                "        //    url = url + ""&Nsubmenuid="" + Nsubmenuid;" & vbCrLf &
                "        //    url = url + ""&RetNo="" + RetNo;" & vbCrLf &
                "        //    url = url + ""&oucode="" + oucode;" & vbCrLf &
                "        //    url = url + ""&SlNo="" + slno;" & vbCrLf &
                "        //    window.open(url, '', 'toolbar=no,location=no,directories=no,status=no,menubar=no,scrollbars=yes,copyhistory=no,resizable=1');" & vbCrLf &
                "        //}" & vbCrLf &
                "    </script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""http://code.jquery.com/jquery-1.10.2.min.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""http://code.jquery.com/ui/1.10.3/jquery-ui.min.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""javascript/jquery-ui-timepicker-addon.js""></script>" & vbCrLf &
                "    <script src=""javascript/jquery-ui-sliderAccess.js"" type=""text/javascript""></script>" & vbCrLf &
                vbCrLf &
                "    <style type=""text/css"">" & vbCrLf &
                "        .ui-datepicker {" & vbCrLf &
                "            font-size: 85%;" & vbCrLf &
                "        }" & vbCrLf &
                "    </style>" & vbCrLf &
                "    "))
            ' Appended between two literal blocks so that the stylesheet link lands after the
            ' first script group and before the picker scripts.
            parser.AddParsedSubObject(BuildDatePickerLink())
            ' ValidateMail returns true only when the To field passes EmailValidation with its
            ' second argument true, the CC field passes EmailValidation with false, and checkBlank
            ' accepts the subject. A false from any of the three stops the Send click from
            ' submitting. The function looks up the inputs by their plain IDs, so renaming txtTo,
            ' txtCc or txtSubject breaks it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "    <style type=""text/css"">" & vbCrLf &
                "        .custom-date-style {" & vbCrLf &
                "            background-color: red !important;" & vbCrLf &
                "        }" & vbCrLf &
                "    </style>" & vbCrLf &
                "    <script type=""text/javascript"" src=""jquery-ui/datepicker/jquery.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"" src=""jquery-ui/datepicker/jquery.datetimepicker.js""></script>" & vbCrLf &
                "    <script type=""text/javascript"">" & vbCrLf &
                "        $(document).ready(function () {" & vbCrLf &
                vbCrLf &
                "        });" & vbCrLf &
                vbCrLf &
                vbCrLf &
                "    </script>" & vbCrLf &
                vbCrLf &
                "    <script language=""javascript"" type=""text/javascript"">" & vbCrLf &
                "        function ValidateMail() {" & vbCrLf &
                "            var mailTo = document.getElementById(""txtTo"");" & vbCrLf &
                "            var mailSubject = document.getElementById(""txtSubject"");" & vbCrLf &
                "            var mailCc = document.getElementById(""txtCc"");" & vbCrLf &
                "            if (EmailValidation(mailTo, true) == true) {" & vbCrLf &
                "                if (EmailValidation(mailCc, false) == true) {" & vbCrLf &
                "                    if (checkBlank(mailSubject, ""Mail Subject"") == true) {" & vbCrLf &
                "                        return true;" & vbCrLf &
                "                    }" & vbCrLf &
                "                }" & vbCrLf &
                "            }" & vbCrLf &
                "            return false;" & vbCrLf &
                "        }" & vbCrLf &
                "    </script>" & vbCrLf))
            ' The caller appends the returned head between the html opening literal and the body
            ' literal.
            Return head
        End Function

        ''' <summary>
        ''' ApplyStyleSheetSkin runs before any property is set, so the values assigned after it
        ''' override whatever the page's style sheet theme supplies. The export buttons take tab
        ''' stops 3, 4 and 5, and the grid later takes 7.
        ''' </summary>
        Private Function BuildImgbtnword() As ImageButton
            Dim button As New ImageButton()
            imgbtnword = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "imgbtnword"
            ' The S suffix makes the literal a Short, which is the type of TabIndex.
            button.TabIndex = 3S
            button.ImageUrl = "~/Image/Icon_Word.jpg"
            button.ToolTip = "Export To Word"
            button.AlternateText = "Word Export"
            CType(button, IAttributeAccessor).SetAttribute("Style", "width: 62px")
            Return button
        End Function

        ''' <summary>
        ''' Excel export button. It is built the same way as the Word button, but with no inline
        ''' width.
        ''' </summary>
        Private Function BuildBtnXls() As ImageButton
            Dim button As New ImageButton()
            btnXls = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "btnXls"
            button.TabIndex = 4S
            button.ImageUrl = "~/Image/Icon_Excel.jpg"
            button.ToolTip = "Export To Excel"
            button.AlternateText = "Excel Export"
            Return button
        End Function

        ''' <summary>
        ''' PDF export button with tab stop 5. The field imgbtnPdf is still assigned, so code that
        ''' refers to it keeps working.
        ''' </summary>
        Private Function BuildImgbtnPdf() As ImageButton
            Dim button As New ImageButton()
            imgbtnPdf = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "imgbtnPdf"
            button.TabIndex = 5S
            button.ImageUrl = "~/Image/Icon_Pdf.jpg"
            button.ToolTip = "Export To PDF"
            button.AlternateText = "PDF Export"
            Return button
        End Function

        ''' <summary>
        ''' The mail icon is a client-only HtmlImage. A click calls ShowMail(true) to reveal the
        ''' mail form without any postback. The "~/" in Src is resolved to a client URL when the
        ''' image renders.
        ''' </summary>
        Private Function BuildImgMail() As HtmlImage
            Dim image As New HtmlImage()
            imgMail = image
            image.Src = "~/Image/Icon_mail.jpg"
            CType(image, IAttributeAccessor).SetAttribute("style", "cursor: hand")
            image.ID = "imgMail"
            image.Visible = True
            CType(image, IAttributeAccessor).SetAttribute("title", "Send Mail")
            image.Alt = "Send Mail"
            CType(image, IAttributeAccessor).SetAttribute("onclick", "ShowMail(true);")
            Return image
        End Function

        ''' <summary>
        ''' The print icon sits inside an anchor whose href calls window.print(), so printing
        ''' happens entirely in the browser.
        ''' </summary>
        Private Function BuildImgPrint() As HtmlImage
            Dim image As New HtmlImage()
            imgPrint = image
            image.Src = "~/Image/Icon_Print.jpg"
            image.Alt = "Print"
            CType(image, IAttributeAccessor).SetAttribute("title", "Print Report")
            CType(image, IAttributeAccessor).SetAttribute("style", "border: none;")
            image.ID = "imgPrint"
            CType(image, IAttributeAccessor).SetAttribute("onclick", "return imgPrint_onclick()")
            Return image
        End Function

        ''' <summary>
        ''' Unlike the mail and print icons, this button and the export buttons are ImageButtons, so
        ''' a click posts the form back to the server.
        ''' </summary>
        Private Function BuildImgbtnclose() As ImageButton
            Dim button As New ImageButton()
            imgbtnclose = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "imgbtnclose"
            button.ToolTip = "Close"
            button.ImageUrl = "~/Image/Icon_Close.jpg"
            Return button
        End Function

        ''' <summary>
        ''' The ScriptManager must come before the UpdatePanel and UpdateProgress in the control
        ''' tree, because those controls look it up during initialization. BuildDivmaincontent keeps
        ''' that order.
        ''' </summary>
        Private Function BuildScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' Created only when the UpdatePanel instantiates BuildMailPanelContent, so txtTo is unset
        ''' until then. Setting TemplateControl ties the input to this page as the owner of its
        ''' template.
        ''' </summary>
        Private Function BuildTxtTo() As HtmlInputText
            Dim input As New HtmlInputText()
            txtTo = input
            input.TemplateControl = Me
            input.ID = "txtTo"
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 100%")
            Return input
        End Function

        ''' <summary>
        ''' CC input. It follows the same pattern as txtTo, and ValidateMail calls EmailValidation
        ''' on it with false as the second argument.
        ''' </summary>
        Private Function BuildTxtCc() As HtmlInputText
            Dim input As New HtmlInputText()
            txtCc = input
            input.TemplateControl = Me
            input.ID = "txtCc"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 100%")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        ''' <summary>
        ''' Subject input. ValidateMail calls checkBlank on it with the caption "Mail Subject".
        ''' </summary>
        Private Function BuildTxtSubject() As HtmlInputText
            Dim input As New HtmlInputText()
            txtSubject = input
            input.TemplateControl = Me
            input.ID = "txtSubject"
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 100%")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            Return input
        End Function

        ''' <summary>
        ''' Body textarea, three rows high. ValidateMail does not check it, so a mail can be
        ''' submitted with an empty body.
        ''' </summary>
        Private Function BuildTxtBody() As HtmlTextArea
            Dim area As New HtmlTextArea()
            txtBody = area
            area.TemplateControl = Me
            area.ID = "txtBody"
            CType(area, IAttributeAccessor).SetAttribute("style", "width: 100%")
            CType(area, IAttributeAccessor).SetAttribute("type", "text")
            area.Rows = 3
            Return area
        End Function

        ''' <summary>
        ''' Fills the UpdateProgress template with the sending animation. The image is offset 75px
        ''' up and 50px right from its normal place.
        ''' </summary>
        Private Sub BuildSendingImage(container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf & vbCrLf &
                "                                                                <img src=""Image/sending.gif"" alt=""Sending Mail"" style=""position: relative; top: -75px; left: 50px;"" />" & vbCrLf &
                "                                                            "))
        End Sub

        ''' <summary>
        ''' No AssociatedUpdatePanelID is set, so this indicator shows during any asynchronous
        ''' postback on the page, not only during a send. Its template is built only when the
        ''' progress control displays it.
        ''' </summary>
        Private Function BuildUpdateProgress2() As UpdateProgress
            Dim progress As New UpdateProgress()
            UpdateProgress2 = progress
            progress.TemplateControl = Me
            ' CompiledTemplateBuilder defers the call to BuildSendingImage until the template is
            ' instantiated into a container.
            progress.ProgressTemplate = New CompiledTemplateBuilder(AddressOf BuildSendingImage)
            progress.ID = "UpdateProgress2"
            Return progress
        End Function

        ''' <summary>
        ''' Send button. The click first runs ValidateMail; a false return cancels the submit, so no
        ''' postback happens and ServerClick is not raised. A true return lets the form post back
        ''' asynchronously through the UpdatePanel trigger.
        ''' </summary>
        Private Function BuildBtnSend() As HtmlInputSubmit
            Dim submit As New HtmlInputSubmit()
            btnSend = submit
            submit.TemplateControl = Me
            CType(submit, IAttributeAccessor).SetAttribute("type", "submit")
            submit.ID = "btnSend"
            submit.Value = "Send"
            CType(submit, IAttributeAccessor).SetAttribute("class", "btnNormal")
            CType(submit, IAttributeAccessor).SetAttribute("style", "width: 75px")
            CType(submit, IAttributeAccessor).SetAttribute("onclick", "javascript: return ValidateMail();")
            Return submit
        End Function

        ''' <summary>
        ''' Content of the UpdatePanel, built when the panel instantiates its template, with the
        ''' panel's template container as the argument. The literals open table rows and cells that
        ''' the next literal closes around each appended input, so the tags must stay balanced when
        ''' fields are added or moved. The div starts with display: none until ShowMail(true) shows
        ''' it.
        ''' </summary>
        Private Sub BuildMailPanelContent(container As Control)
            Dim parser As IParserAccessor = container
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                        <div id=""divMail"" class=""divMail"" style=""width: 50%; display: none;"">" & vbCrLf &
                "                                            <table style=""width: 100%"">" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                    <td style=""width: 100px; text-align: right"">Send To :" & vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                    <td>" & vbCrLf &
                "                                                        "))
            parser.AddParsedSubObject(BuildTxtTo())
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                </tr>" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                    <td style=""text-align: right"">CC :" & vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                    <td>" & vbCrLf &
                "                                                        "))
            parser.AddParsedSubObject(BuildTxtCc())
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                </tr>" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                    <td style=""text-align: right"">Subject:" & vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                    <td>" & vbCrLf &
                "                                                        "))
            parser.AddParsedSubObject(BuildTxtSubject())
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                </tr>" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                    <td style=""text-align: right"">Body:" & vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                    <td>" & vbCrLf &
                "                                                        "))
            parser.AddParsedSubObject(BuildTxtBody())
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                </tr>" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                    <td style=""text-align: right"">" & vbCrLf &
                "                                                        "))
            ' The progress indicator sits in the label column of the last row, next to the Send
            ' and Cancel buttons.
            parser.AddParsedSubObject(BuildUpdateProgress2())
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                    <td>" & vbCrLf &
                "                                                        "))
            parser.AddParsedSubObject(BuildBtnSend())
            ' Cancel is plain HTML rather than a server control. It only calls ShowMail(false) and
            ' never posts back.
            parser.AddParsedSubObject(CreateTemplateLiteral(vbCrLf &
                "                                                        <input type=""button"" id=""btnCancel"" value=""Cancel"" class=""btnNormal"" onclick=""ShowMail(false)"" style=""width: 75px"" />" & vbCrLf &
                vbCrLf &
                "                                                    </td>" & vbCrLf &
                "                                                </tr>" & vbCrLf &
                "                                            </table>" & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                    "))
        End Sub

        ''' <summary>
        ''' Wraps the mail form so that sending refreshes only this region. The content template is
        ''' deferred, which means the mail inputs and btnSend exist only after the panel
        ''' instantiates it.
        ''' </summary>
        Private Function BuildUpdatePanel() As System.Web.UI.UpdatePanel
            Dim panel As New System.Web.UI.UpdatePanel()
            UpdatePanel = panel
            panel.ContentTemplate = New CompiledTemplateBuilder(AddressOf BuildMailPanelContent)
            panel.ID = "UpdatePanel"
            ' With Conditional mode, the panel's content refreshes on an asynchronous postback
            ' only when one of its triggers or child controls posts back, or when Update() is
            ' called.
            panel.UpdateMode = UpdatePanelUpdateMode.Conditional
            ' The trigger names btnSend by ID and its ServerClick event. That event is the one
            ' HtmlInputSubmit raises, so the Send postback goes through asynchronously.
            Dim sendTrigger As New AsyncPostBackTrigger()
            sendTrigger.ControlID = "btnSend"
            sendTrigger.EventName = "ServerClick"
            panel.Triggers.Add(sendTrigger)
            Return panel
        End Function

        ''' <summary>
        ''' The heading labels (hotel, address, contact details, banner, date selection, header)
        ''' share one pattern: they apply the skin first, then set an inline style in the same blue.
        ''' They start with no text and render inside the report table's thead.
        ''' </summary>
        Private Function BuildLblHotel() As Label
            Dim label As New Label()
            lblHotel = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblHotel"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:#005B9A; font-size:18px; font-family:Calibri,arial; font-weight:bold;")
            Return label
        End Function

        Private Function BuildLblAddress() As Label
            Dim label As New Label()
            lblAddress = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblAddress"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:#005B9A;font-family:Calibri,arial;font-size:15px; font-weight:bold;")
            Return label
        End Function

        Private Function BuildLblContactDtls() As Label
            Dim label As New Label()
            lblContactDtls = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblContactDtls"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:#005B9A;font-family:Calibri,arial;font-size:15px")
            Return label
        End Function

        Private Function BuildLblBanner() As Label
            Dim label As New Label()
            lblBanner = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblBanner"
            ' The attribute key "Style" differs in case from "style" above; HTML attribute names
            ' are not case-sensitive, so both render as the same inline style.
            CType(label, IAttributeAccessor).SetAttribute("Style", "color:#005B9A;font-family:Calibri,arial;font-weight:bold;font-size:25px;")
            Return label
        End Function

        Private Function BuildLbldateselect() As Label
            Dim label As New Label()
            lbldateselect = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lbldateselect"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:#005B9A;font-family:Calibri,arial;font-weight:bold;font-size:15px;")
            Return label
        End Function

        Private Function BuildLblHeader() As Label
            Dim label As New Label()
            lblHeader = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblHeader"
            CType(label, IAttributeAccessor).SetAttribute("Style", "color: #005B9A; font-family: Calibri,arial; padding-right: 20px; font-size: 16px; font-weight: bold;")
            Return label
        End Function

        ''' <summary>
        ''' Sets the grid header look in code. FromArgb(148, 197, 247) is #94C5F7 (0x94, 0xC5, 0xF7)
        ''' and FromArgb(187, 216, 255) is #BBD8FF, which are the same background and border colours
        ''' that the .grdhead CSS class in the head uses. The font is 13px and the height 40px, also
        ''' matching .grdhead.
        ''' </summary>
        Private Sub ApplyGridHeaderStyle(headerStyle As TableItemStyle)
            headerStyle.ForeColor = System.Drawing.Color.Black
            headerStyle.BackColor = System.Drawing.Color.FromArgb(148, 197, 247)
            headerStyle.Font.Bold = True
            headerStyle.BorderColor = System.Drawing.Color.FromArgb(187, 216, 255)
            headerStyle.Font.Names = New String() {"Arial", "verdana", "Tahoma"}
            headerStyle.Font.Size = New FontUnit(New Unit(13.0, UnitType.Pixel))
            headerStyle.Height = New Unit(40.0, UnitType.Pixel)
        End Sub

        ''' <summary>
        ''' The report data grid: 95% wide, with no cell spacing, padding or border, sorting off,
        ''' and alternate-item CSS on every row. It is created empty, with no columns or data
        ''' source.
        ''' </summary>
        Private Function BuildGrdList() As DataGrid
            Dim grid As New DataGrid()
            grdList = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "grdList"
            grid.Width = New Unit(95.0, UnitType.Percentage)
            grid.CssClass = "grdDetails"
            grid.TabIndex = 7S
            grid.CellSpacing = 0
            grid.CellPadding = 0
            grid.BorderStyle = BorderStyle.None
            grid.AllowSorting = False
            ' The header row is hidden, so the header style applied below has an effect only if
            ' ShowHeader is turned on.
            grid.ShowHeader = False
            grid.ItemStyle.CssClass = "grdAltItemStyle"
            ApplyGridHeaderStyle(grid.HeaderStyle)
            Return grid
        End Function

        ''' <summary>
        ''' The footer labels render in the tfoot, so they repeat on each printed page along with
        ''' the date and user cells.
        ''' </summary>
        Private Function BuildLblFooter() As Label
            Dim label As New Label()
            lblFooter = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblFooter"
            CType(label, IAttributeAccessor).SetAttribute("Style", "color: #999999;")
            Return label
        End Function

        Private Function BuildLblDate() As Label
            Dim label As New Label()
            lblDate = label
            label.ApplyStyleSheetSkin(Me)
            CType(label, IAttributeAccessor).SetAttribute("Style", "color: rgb(153, 153, 153);")
            label.ID = "lblDate"
            Return label
        End Function

        Private Function BuildLblPrintedUser() As Label
            Dim label As New Label()
            lblPrintedUser = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "lblPrintedUser"
            Return label
        End Function

        ''' <summary>
        ''' Hidden inputs placed in the last footer row; the page renders them but shows nothing.
        ''' Setting "type" explicitly repeats what HtmlInputHidden already renders.
        ''' </summary>
        Private Function BuildHidclinic() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidclinic = hidden
            hidden.ID = "hidclinic"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            CType(hidden, IAttributeAccessor).SetAttribute("style", "width: 10px;")
            hidden.Name = "hidclinic"
            Return hidden
        End Function

        Private Function BuildHdnReportName() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hdnReportName = hidden
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            hidden.ID = "hdnReportName"
            Return hidden
        End Function

        Private Function BuildHid1() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hid1 = hidden
            hidden.ID = "hid1"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            CType(hidden, IAttributeAccessor).SetAttribute("style", "size: 1;")
            hidden.Name = "hid1"
            Return hidden
        End Function

        Private Function BuildHid2() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hid2 = hidden
            hidden.ID = "hid2"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            CType(hidden, IAttributeAccessor).SetAttribute("style", "size: 1;")
            hidden.Name = "hid2"
            Return hidden
        End Function

        Private Function BuildHid3() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hid3 = hidden
            hidden.ID = "hid3"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Builds the printable report table. The thead holds the hotel, address, contact, banner,
        ''' date-selection and header labels. The body row holds grdList, and the tfoot holds the
        ''' footer text, date, user, attribution and hidden fields. Because of the thead and tfoot
        ''' rules in the head, the heading and footer can repeat on every printed page.
        ''' </summary>
        Private Function BuildTrdetail() As HtmlGenericControl
            Dim detail As New HtmlGenericControl("div")
            Trdetail = detail
            detail.ID = "Trdetail"
            CType(detail, IAttributeAccessor).SetAttribute("style", "width: 100%; text-align: center;")
            Dim parser As IParserAccessor = detail
            ' Each literal opens tags that a later literal closes around the next appended
            ' control, so the chunks must stay balanced and in this order; moving one control call
            ' means moving the surrounding markup with it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                    <table cellspacing=""0"" cellpadding=""0"" width=""100%"" border=""0"" class=""divdisplay"" style=""background-color: #FFFFFF"">" & vbCrLf &
                "                          <thead>" & vbCrLf &
                "                             <tr valign=""middle"" style=""height:30px"">" & vbCrLf &
                "                            <td colspan=""2""  align=""center"" style=""padding-top:15px;"" " & vbCrLf &
                "                     class=""style1"">&nbsp;&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildLblHotel())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                vbTab & "         </tr>" & vbCrLf &
                "             <tr valign=""middle"">" & vbCrLf &
                vbTab & "             <td colspan=""2""  align=""center""  class=""style1"">&nbsp;&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildLblAddress())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                vbTab & "         </tr>" & vbTab & vbCrLf &
                "             <tr valign=""middle"" style=""height:26px;"">" & vbCrLf &
                vbTab & "             <td colspan=""2""  align=""center""  class=""style1"">&nbsp;&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildLblContactDtls())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                vbTab & "         </tr>" & vbTab & vbCrLf &
                "                            "))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                            <tr valign=""middle"" style=""height: 26px;"">" & vbCrLf &
                "                                <td colspan=""2"" " & vbCrLf &
                "                                    class=""style1"">&nbsp;&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildLblBanner())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                "                            </tr>" & vbCrLf &
                "                             <tr style=""height:26px;"">" & vbCrLf &
                "            <td colspan=""2""  style=""border-bottom:1px solid #D1D1D1;"" text-align:left;>&nbsp;&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildLbldateselect())
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf &
                "        </tr>" & vbCrLf &
                "                            <tr valign=""middle"">" & vbCrLf &
                "                                <td style=""text-align: center;"" class=""style3"">" & vbCrLf &
                "                                    "))
            parser.AddParsedSubObject(BuildLblHeader())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                </td>" & vbCrLf &
                "                            </tr>" & vbCrLf &
                "                        </thead>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td colspan=""2"" style=""text-align: center; padding: 10px 10px 0px 10px;""" & vbCrLf &
                "                                class=""style1"">" & vbCrLf &
                "                                <div style=""text-align: center; width: 100%;"">" & vbCrLf &
                "                                    "))
            ' The grid sits alone in the table body, between the thead and the spacer row.
            parser.AddParsedSubObject(BuildGrdList())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                </div>" & vbCrLf &
                "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        "))
            ' A spacer row, then the tfoot with its own nested three-column footer table at 95%
            ' width, which matches the grid width.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td colspan=""2"" class=""style1"">&nbsp;</td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        <tfoot>" & vbCrLf &
                "                            <tr>" & vbCrLf &
                "                                <td colspan=""2"" class=""style1"">" & vbCrLf &
                "                                    <table cellspacing=""0"" class=""tblFooter"" cellpadding=""0"" width=""95%"" border=""0"">" & vbCrLf &
                "                                        <tr>" & vbCrLf &
                "                                            <td colspan=""3"" style=""padding-bottom: 3px;"">" & vbCrLf &
                "                                                "))
            parser.AddParsedSubObject(BuildLblFooter())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                            </td>" & vbCrLf &
                "                                        </tr>" & vbCrLf &
                "                                        <tr style=""font-family: Verdana,Geneva,sans-serif; font-size: 13px; font-weight: bold;"">" & vbCrLf &
                "                                            <td align=""left"">" & vbCrLf &
                "                                                <span style=""font-style: normal; color: rgb(153, 153, 153); font-weight: normal"">Date/Time :" & vbTab & vbTab & vbTab & "                  " & vbCrLf &
                vbTab & vbTab & vbTab & "                  "))
            ' The date label sits inside the grey "Date/Time :" span, and the user label follows
            ' in the centre cell.
            parser.AddParsedSubObject(BuildLblDate())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                                </span>" & vbCrLf &
                "                                            </td>" & vbCrLf &
                "                                            <td align=""center"">" & vbCrLf &
                "                                                <span style=""color: rgb(153, 153, 153); font-style: normal; font-weight: normal"">User :" & vbCrLf &
                "                        "))
            parser.AddParsedSubObject(BuildLblPrintedUser())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                                </span>" & vbCrLf &
                "                                            </td>" & vbCrLf &
                "                                            <td align=""right"">" & vbCrLf &
                "                                                <a href=""http://www.hospital-software.example"" style=""font-weight: normal;"" target=""_blank"">Powered by </a>" & vbCrLf &
                "                                                Sysatro" & vbCrLf &
                "                                            </td>" & vbCrLf &
                "                                        </tr>" & vbCrLf &
                "                                        <tr style=""height: 30px"">" & vbCrLf &
                "                                            <td colspan=""3"">" & vbCrLf &
                "                                                "))
            ' The five hidden fields are appended one after another, with only whitespace literals
            ' between them.
            parser.AddParsedSubObject(BuildHidclinic())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHdnReportName())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHid1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHid2())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            parser.AddParsedSubObject(BuildHid3())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                            </td>" & vbCrLf &
                "                                        </tr>" & vbCrLf &
                "                                    </table>" & vbCrLf &
                "                                </td>" & vbCrLf &
                "                            </tr>" & vbCrLf &
                "                        </tfoot>" & vbCrLf &
                "                    </table>" & vbCrLf &
                "                "))
            Return detail
        End Function

        ''' <summary>
        ''' Builds the main content area. The header table holds the tool buttons on the right, then
        ''' the ScriptManager and the mail UpdatePanel in a centred row beneath them. The report
        ''' from BuildTrdetail follows the header div.
        ''' </summary>
        Private Function BuildDivmaincontent() As HtmlGenericControl
            Dim content As New HtmlGenericControl("div")
            divmaincontent = content
            content.ID = "divmaincontent"
            Dim parser As IParserAccessor = content
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "            <div id=""CenterContentMargin"" style=""padding-left: 20px"">" & vbCrLf &
                "                <div id=""divHeader"">" & vbCrLf &
                "                    <table style=""width: 100%"">" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td style=""width: 10px;""></td>" & vbCrLf &
                "                            <td style=""width: 40%;"">&nbsp;  " & vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td style=""text-align: right; vertical-align: middle;"" class=""style2"">" & vbCrLf &
                "                                <div id=""divTools"" class=""tblReportTools"" style=""vertical-align: middle;"">" & vbCrLf &
                "                                    "))
            parser.AddParsedSubObject(BuildImgbtnword())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildBtnXls())
            ' This literal opens an HTML comment and the literal after the PDF button closes it,
            ' so the PDF button's markup ends up inside the comment.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <!-- "))
            parser.AddParsedSubObject(BuildImgbtnPdf())
            parser.AddParsedSubObject(New LiteralControl("                            " & vbCrLf &
                "                          -->" & vbCrLf &
                "                                    "))
            parser.AddParsedSubObject(BuildImgMail())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf &
                "                                    <a href=""javascript:window.print();"">" & vbCrLf &
                "                                        "))
            ' The print icon is appended between the literal that opens the print anchor and the
            ' literal that closes it.
            parser.AddParsedSubObject(BuildImgPrint())
            parser.AddParsedSubObject(New LiteralControl("</a>" & vbCrLf & vbCrLf & "                                    "))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            parser.AddParsedSubObject(BuildImgbtnclose())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                                </div>" & vbCrLf &
                vbCrLf &
                vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td style=""width: 10px;"">&nbsp;   " & vbCrLf &
                "                            </td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td></td>" & vbCrLf &
                "                            <td colspan=""2"" style=""text-align: center"">" & vbCrLf &
                "                                "))
            ' Appended before BuildUpdatePanel, which satisfies the rule that the ScriptManager
            ' precedes the controls that depend on it.
            parser.AddParsedSubObject(BuildScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            parser.AddParsedSubObject(BuildUpdatePanel())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf &
                "                            </td>" & vbCrLf &
                "                            <td></td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                        <tr style=""height: 1px"">" & vbCrLf &
                "                            <td colspan=""3"">&nbsp;</td>" & vbCrLf &
                "                        </tr>" & vbCrLf &
                "                    </table>" & vbCrLf &
                "                </div>" & vbCrLf &
                "                "))
            ' The report table comes after the header table, inside CenterContentMargin.
            parser.AddParsedSubObject(BuildTrdetail())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "        "))
            Return content
        End Function

        ''' <summary>
        ''' The single server form of the page. The ImageButtons, the ScriptManager and the
        ''' UpdatePanel all need to be inside a server-side form to render and post back, which is
        ''' why the whole main content is built into it.
        ''' </summary>
        Private Function BuildSupplierwissesales() As HtmlForm
            Dim pageForm As New HtmlForm()
            Supplierwissesales = pageForm
            pageForm.ID = "Supplierwissesales"
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            parser.AddParsedSubObject(BuildDivmaincontent())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    "))
            Return pageForm
        End Function

        ''' <summary>
        ''' Builds the page's direct children in document order: the doctype and html opening
        ''' literal, the head, the body opening literal, the form, and the closing literal.
        ''' </summary>
        Private Sub BuildControlTree(pageControl As stockinhandreportview_aspx)
            ' Event validation is switched off for every postback to this page.
            pageControl.EnableEventValidation = False
            ' InitializeCulture runs before any child control is created, so a culture set by the
            ' page applies to the whole tree built below.
            InitializeCulture()
            Dim parser As IParserAccessor = pageControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "<!DOCTYPE html>" & vbCrLf & vbCrLf &
                "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            parser.AddParsedSubObject(BuildHead1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildSupplierwissesales())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' FrameworkInitialize is the hook the page calls before its life cycle events, so the full
        ''' tree and every control field exist by the time Init and Load run. The mail template's
        ''' contents are the exception: they appear when the UpdatePanel instantiates them.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            ' Marks the request's form, query string and cookie values for validation, so
            ' potentially dangerous input raises an exception when those collections are first
            ' read.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that the page reports as the hash of its type; nothing in this
        ''' class computes it.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1376677961
        End Function

        ''' <summary>
        ''' Entry point for the request. The base Page.ProcessRequest runs the whole page life
        ''' cycle, including the FrameworkInitialize override above.
        ''' </summary>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
