Imports System.IO
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Class StockInHandReportView
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Database helper shared by every query on this page. Its DatasetFill takes a table name, SQL
    ''' text and erstring by reference, and each caller treats a non-empty erstring afterwards as a
    ''' failed query.
    ''' </summary>
    Public obj As New ClassDbFunctions
    ''' <summary>
    ''' sSql and erstring are page-wide and reused by BindGrid, GetHospitalDetails and both export
    ''' handlers. Each method must finish with the values it set before calling another method that
    ''' overwrites them.
    ''' </summary>
    Dim sSql, sSql1, erstring, uid As String
    Dim dsdata, dsdatadate, dsdataRT, dsdataDOC As New Data.DataSet
    Dim strfdate, strtdate, colcount As String
    Dim fdte, tdte As Date
    ''' <summary>
    ''' Display table built by BindGrid and bound to grdList. Column 7 ("Mode") holds a row-kind
    ''' marker that the formatting loop and grdList_ItemDataBound read back.
    ''' </summary>
    Dim objtable As New DataTable

    ''' <summary>
    ''' The grid is built only on the first request. On a postback, grdList keeps its items from
    ''' view state, and the export buttons render it as it stands.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            GetHospitalDetails()
            ' The user name comes from the query string once and is then kept in Session. BindGrid
            ' and the export and print footers read it from there.
            uid = Request.QueryString("Uname")
            Session("uName") = uid
            BindGrid()
        End If
        ' Both export buttons must cause a full postback. Writing a file attachment to Response
        ' cannot be done from a ScriptManager partial update, so they are registered on every
        ' load.
        Dim sm As ScriptManager = ScriptManager.GetCurrent(Page)
        sm.RegisterPostBackControl(btnXls)
        sm.RegisterPostBackControl(imgbtnword)
    End Sub

    Protected Sub imgbtnclose_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnclose.Click
        ' Goes back two entries in the browser history, skipping the page that launched this
        ' report.
        ClientScript.RegisterClientScriptBlock(Me.GetType(), "Close", "<script language='javascript'>history.go(-2);</script>")
    End Sub
    ''' <summary>
    ''' Runs one query for stock per batch, then walks the sorted rows to build objtable. The rows
    ''' are a store heading, item headings, detail rows, and item, store and grand totals. It then
    ''' binds grdList and merges cells on the heading and total rows.
    ''' </summary>
    Sub BindGrid()

        Dim itm_desc1 As String = ""
        Dim group As String = ""
        Dim itcd, strhead As String
        Dim intval As Integer = 0
        Dim itm_desc, ITC_DESC_old, itcode, outlet, outlet_old, flg As String
        Dim itc_itgrp As String = ""
        ' The Grand* pair is the running total for the current item, the Store* pair is for the
        ' current store, and the Overall* pair is for the whole report. Suffix 1 is stock quantity
        ' and suffix 2 is stock value; each level rolls into the next when it is closed.
        Dim GrandTotal1, GrandTotal2 As Double
        Dim StoreTotal1, StoreTotal2 As Double
        Dim OverallTotal1, OverallTotal2 As Double
        Dim itc_code1, itc_code2 As String
        Dim desc_old As String = ""

        Try
            lblDate.Text = Format(Date.Now, "MMM d yyyy")
            lblPrintedUser.Text = CStr(Session("uName"))
            ' ItCode and OuCode carry a code or the literal "All". Includezero set to "Y" adds
            ' zero-stock items.
            itcd = Request.QueryString("ItCode")
            outlet = Request.QueryString("OuCode")
            flg = Request.QueryString("Includezero")

            txtSubject.Value = "Stock In Hand Report "
            lblBanner.Text = "Stock In Hand Report "

            lbldateselect.Text = "Run Date : " + Format(Date.Now, "dd/MM/yyyy")

            ' The outer query groups the union below by item, batch and location. It averages
            ' prices and sums stock and value, so duplicate batch rows from one location merge
            ' into one line.
            sSql = "SELECT Item_Code, "
            sSql = sSql + "  IT_CODE, "
            sSql = sSql + "  initcap(Item_Desc) Item_Description, "
            sSql = sSql + "  batchno, "
            sSql = sSql + "  MAX(expdate) expdate, "
            sSql = sSql + "  AVG (Pur_Price) Pur_Price, "
            sSql = sSql + "  AVG (Sell_Price) Sell_Price, "
            sSql = sSql + "  SUM (Curr_Stk) Curr_Stk, "
            sSql = sSql + "  SUM (Curr_Stk_Val) Curr_Stk_Val, "
            sSql = sSql + "  outlet, "
            sSql = sSql + "  oucode "
            sSql = sSql + "FROM "
            sSql = sSql + "  (SELECT Item_Code, "
            sSql = sSql + "    IT_CODE, "
            sSql = sSql + "    Item_Desc, "
            sSql = sSql + "    batchno, "
            sSql = sSql + "    TO_CHAR(expdate,'DD/MM/YYYY') expdate, "
            sSql = sSql + "    Pur_Price, "
            sSql = sSql + "    Sell_Price, "
            sSql = sSql + "    Curr_Stk, "
            sSql = sSql + "    Curr_Stk_val Curr_Stk_Val, "
            sSql = sSql + "    outlet, "
            sSql = sSql + "    oucode "
            sSql = sSql + "  FROM "
            ' Outlet stock. Only batches whose expiry date is today or later are kept, and the
            ' location name comes from the outlet table.
            sSql = sSql + "    (SELECT M1.ITC_ALIAS Item_Code, "
            sSql = sSql + "      M1.IT_CODE, "
            sSql = sSql + "      M1.ITC_DESC Item_Desc, "
            sSql = sSql + "      S1.ITC_BATCHNO batchno, "
            sSql = sSql + "      S1.ITD_EXPDATE expdate, "
            sSql = sSql + "       (S1.ITN_PRATE) Pur_Price, "
            sSql = sSql + "       (S1.ITN_MRP) Sell_Price, "
            ' Stock is built by joining the whole quantity and the loose count as text around a
            ' decimal point. For example, ITN_QTY 12 and ITN_LOOSE 5 give '12.5', which becomes
            ' 12.5. A null quantity with 3 loose gives 0.3.
            sSql = sSql + "      TO_NUMBER ( NVL ( (S1.ITN_QTY), 0) "
            sSql = sSql + "      || '.' "
            sSql = sSql + "      || NVL ( (S1.ITN_LOOSE), 0)) Curr_Stk, "
            sSql = sSql + "      (SELECT outlet.ouc_desc FROM outlet WHERE S1.OU_CODE=outlet.ou_code "
            sSql = sSql + "      ) outlet, "
            sSql = sSql + "      S1.ou_code oucode, "
            ' Value uses the same joined quantity times the purchase rate. A null rate makes the
            ' value null, which is why the row loop checks Curr_Stk_Val for DBNull.
            sSql = sSql + "      (S1.ITN_PRATE)* TO_NUMBER ( NVL ( (S1.ITN_QTY), 0) "
            sSql = sSql + "      || '.' "
            sSql = sSql + "      || NVL ( (S1.ITN_LOOSE), 0)) Curr_Stk_val "
            sSql = sSql + "    FROM PHAMEDSTOCK S1, "
            sSql = sSql + "      MEDDESC M1 "
            sSql = sSql + "    WHERE S1.IT_CODE    = M1.IT_CODE "
            sSql = sSql + "    AND S1.ITD_EXPDATE >= SYSDATE "
            sSql = sSql + "    ) "
            sSql = sSql + "  UNION ALL "

            ' Store stock has no loose count, so the plain quantity is used. The store code is
            ' returned in the same oucode column as outlet codes, which lets one filter cover
            ' both.
            sSql = sSql + "  SELECT Item_Code, "
            sSql = sSql + "    IT_CODE, "
            sSql = sSql + "    Item_Desc, "
            sSql = sSql + "    batchno, "
            sSql = sSql + "    TO_CHAR(expdate,'DD/MM/YYYY') expdate, "
            sSql = sSql + "    Pur_Price, "
            sSql = sSql + "    Sell_Price, "
            sSql = sSql + "    Curr_Stk, "
            sSql = sSql + "    Curr_Stk_val Curr_Stk_Val, "
            sSql = sSql + "    outlet, "
            sSql = sSql + "    oucode "
            sSql = sSql + "  FROM "
            sSql = sSql + "    (SELECT M1.ITC_ALIAS Item_Code, "
            sSql = sSql + "      M1.IT_CODE, "
            sSql = sSql + "      M1.ITC_DESC Item_Desc, "
            sSql = sSql + "      S2.ITC_BATCHNO batchno, "
            sSql = sSql + "      S2.ITD_EXPDATE expdate, "
            sSql = sSql + "       (S2.ITN_PRATE) Pur_Price, "
            sSql = sSql + "       (S2.ITN_MRP) Sell_Price, "
            sSql = sSql + "      NVL ( (S2.ITN_QTY), 0) Curr_Stk, "
            sSql = sSql + "      (SELECT store.stc_desc FROM store WHERE S2.st_code=store.st_code "
            sSql = sSql + "      ) outlet, "
            sSql = sSql + "      S2.st_code oucode, "

            sSql = sSql + "       (S2.ITN_PRATE)*NVL ( (S2.ITN_QTY), 0) Curr_Stk_val "
            sSql = sSql + "    FROM PSTMEDSTOCK S2, "
            sSql = sSql + "      MEDDESC M1 "
            sSql = sSql + "    WHERE S2.IT_CODE    = M1.IT_CODE "
            sSql = sSql + "    AND S2.ITD_EXPDATE >= SYSDATE "
            sSql = sSql + "    ) "

            ' Adds one row per item that has no quantity on hand, from the store and outlet detail
            ' tables. Stock and value are 0, and prices come from the item master.
            If flg = "Y" Then
                sSql = sSql + "UNION ALL "
                sSql = sSql + "  (SELECT M1.ITC_ALIAS Item_Code, "
                sSql = sSql + "    M1.IT_CODE, "
                sSql = sSql + "    M1.ITC_DESC Item_Desc, "
                ' In Oracle an empty string is NULL, so these rows come back with DBNull batch and
                ' expiry. The detail-row code turns those into blanks.
                sSql = sSql + "    '' AS batchno, "
                sSql = sSql + "    '' AS expdate, "
                sSql = sSql + "    NVL(M1.ITN_LPRATE,0) Pur_Price, "
                sSql = sSql + "    NVL(M1.ITN_MRP,0) Sell_Price, "
                sSql = sSql + "    0 Curr_Stk, "
                sSql = sSql + "    0 Curr_Stk_Val, "
                sSql = sSql + "    (SELECT store.stc_desc FROM store WHERE P1.st_code=store.st_code "
                sSql = sSql + "    ) outlet, "
                sSql = sSql + "    P1.st_code oucode "
                sSql = sSql + "  FROM PSTMEDDETL P1, "
                sSql = sSql + "    MEDDESC M1 "
                sSql = sSql + "  WHERE P1.IT_CODE = M1.IT_CODE "
                sSql = sSql + "  AND P1.ITN_QOH  <=0 "
                sSql = sSql + "  ) "

                sSql = sSql + "UNION ALL "
                sSql = sSql + "  (SELECT M1.ITC_ALIAS Item_Code, "
                sSql = sSql + "    M1.IT_CODE, "
                sSql = sSql + "    M1.ITC_DESC Item_Desc, "
                sSql = sSql + "    '' AS batchno, "
                sSql = sSql + "    '' AS expdate, "
                sSql = sSql + "    NVL(M1.ITN_LPRATE,0) Pur_Price, "
                sSql = sSql + "    NVL(M1.ITN_MRP,0) Sell_Price, "
                sSql = sSql + "    0 Curr_Stk, "
                sSql = sSql + "    0 Curr_Stk_Val, "
                sSql = sSql + "    (SELECT outlet.ouc_desc FROM outlet WHERE P2.ou_code=outlet.ou_code "
                sSql = sSql + "    ) outlet, "
                sSql = sSql + "    P2.ou_code oucode "
                sSql = sSql + "  FROM PHAMEDDETL P2, "
                sSql = sSql + "    MEDDESC M1 "
                sSql = sSql + "  WHERE P2.IT_CODE = M1.IT_CODE "
                sSql = sSql + "  AND P2.ITN_QOH  <=0 "
                sSql = sSql + "  )"
            End If

            ' Closes the union subquery so the filter and grouping apply to all branches together.
            sSql = sSql + "  ) "
            ' "All" in either parameter drops that condition. For example, ItCode=X and OuCode=All
            ' gives only WHERE IT_CODE='X'. Single quotes in a value are doubled so it stays
            ' inside the literal.
            If itcd <> "All" Or outlet <> "All" Then
                If itcd <> "All" And outlet <> "All" Then
                    sSql = sSql & "WHERE IT_CODE='" & Replace(itcd, "'", "''") & "'"
                    sSql = sSql & "AND oucode='" & Replace(outlet, "'", "''") & "'"
                ElseIf itcd <> "All" Then
                    sSql = sSql & "WHERE IT_CODE='" & Replace(itcd, "'", "''") & "'"

                ElseIf outlet <> "All" Then
                    sSql = sSql & "WHERE oucode='" & Replace(outlet, "'", "''") & "'"
                End If
            End If

            sSql = sSql + "GROUP BY Item_Code, "
            sSql = sSql + "  IT_CODE, "
            sSql = sSql + "  Item_Desc, "
            sSql = sSql + "  batchno, "
            sSql = sSql + "  outlet, "
            sSql = sSql + "  oucode "
            ' The row loop below detects store and item changes by comparing each row with the
            ' previous one. It depends on this ordering keeping each outlet's rows together and
            ' each item's batches adjacent.
            sSql = sSql + "ORDER BY outlet, "
            sSql = sSql + "  Item_Desc"

            dsdata.Clear()
            ' The dataset from DatasetFill replaces the one in dsdata, so the Clear only empties
            ' the old instance.
            dsdata = obj.DatasetFill("Tbl", sSql, erstring)
            ' Response.Redirect ends the request by throwing ThreadAbortException. The Catch below
            ' lets that exception pass so the redirect completes.
            If erstring <> "" Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(erstring))
            ' With no rows, the header is hidden and the grid is bound to nothing, so no stale
            ' report shows. The method then exits before any totals are built.
            If dsdata.Tables(0).Rows.Count = 0 Then
                setalert("No Data Found ")
                lblHeader.Text = ""
                lblHeader.Visible = False
                grdList.DataSource = Nothing
                grdList.DataBind()
                Exit Sub
            End If

            ITC_DESC_old = ""
            If dsdata.Tables(0).Rows.Count > 0 Then
                objtable.Columns.Add("Item")
                objtable.Columns.Add("Batch No")
                objtable.Columns.Add("Con Flag")
                objtable.Columns.Add("Expiry Dt")
                objtable.Columns.Add("Purchase Price")
                objtable.Columns.Add("Stock On Hand")
                objtable.Columns.Add("Value (Rs)")
                objtable.Columns.Add("Mode")

                ' One reusable buffer for every row added to objtable. Array.Clear after each Add
                ' resets all eight slots to Nothing, so values never carry into the next row.
                ' Detail rows leave slot 7 empty.
                Dim row(objtable.Columns.Count - 1) As String
                row(0) = "Item"
                row(1) = "Batch No"
                row(2) = "Con Flag"
                row(3) = "Expiry Dt"
                row(4) = "Purchase Price"
                row(5) = "Stock On Hand"
                row(6) = "Value (Rs.)"
                row(7) = "Mode"
                ' This first row repeats the column titles as data. It becomes grdList.Items(0)
                ' and gets the grdhead style after binding.
                objtable.Rows.Add(row)
                Array.Clear(row, 0, row.Length)

                ' Example with rows (A,X,10,50), (A,X,5,20), (A,Y,2,8), (B,Z,1,4), given as
                ' outlet, item, stock, value. The output is: Store A, X, two details, Itemwise
                ' 15.00/70.00, Y, detail, Itemwise 2.00/8.00, Store Wise 78.00, Store B, Z,
                ' detail. After the loop come Itemwise 1.00/4.00, Store Wise 4.00, Grand Total
                ' 82.00.
                For intval = 0 To dsdata.Tables(0).Rows.Count - 1
                    ' The current and previous rows' outlet and description are read on each pass.
                    ' Row 0 has no previous row, so it is handled by the intval = 0 branch.
                    outlet = dsdata.Tables("Tbl").Rows(intval).Item("outlet")
                    If intval <> 0 Then
                        outlet_old = dsdata.Tables("Tbl").Rows(intval - 1).Item("outlet")
                    End If

                    itm_desc = dsdata.Tables("Tbl").Rows(intval).Item("Item_Description")
                    If intval <> 0 Then
                        ITC_DESC_old = dsdata.Tables("Tbl").Rows(intval - 1).Item("Item_Description")
                    End If

                    ' The first row always opens a store heading ("J") and an item heading ("I")
                    ' before its detail line.
                    If intval = 0 Then
                        row(0) = "Store :    " & dsdata.Tables("Tbl").Rows(intval).Item("outlet")
                        row(7) = "J"
                        objtable.Rows.Add(row)
                        Array.Clear(row, 0, row.Length)

                        row(0) = dsdata.Tables("Tbl").Rows(intval).Item("Item_Description")
                        row(7) = "I"
                        objtable.Rows.Add(row)
                        Array.Clear(row, 0, row.Length)
                    Else
                        ' A store change closes both the item and the store: item subtotal ("S"),
                        ' then store total ("H"), then headings for the new store and item. The
                        ' item subtotal must come first so its amounts reach StoreTotal before
                        ' StoreTotal is written.
                        If outlet <> outlet_old Then
                            row(0) = "Itemwise Total"
                            row(5) = FormatNumber(GrandTotal1, 2, , , False)
                            row(6) = FormatNumber(GrandTotal2, 2, , , False)
                            row(7) = "S"
                            StoreTotal1 = StoreTotal1 + GrandTotal1
                            StoreTotal2 = StoreTotal2 + GrandTotal2
                            GrandTotal1 = 0
                            GrandTotal2 = 0
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)

                            row(0) = "Store Wise Total Value"
                            row(6) = FormatNumber(StoreTotal2, 2, , , False)
                            row(7) = "H"
                            OverallTotal1 = OverallTotal1 + StoreTotal1
                            OverallTotal2 = OverallTotal2 + StoreTotal2
                            StoreTotal1 = 0
                            StoreTotal2 = 0
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)

                            row(0) = "Store :    " & dsdata.Tables("Tbl").Rows(intval).Item("outlet")
                            row(7) = "J"
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)

                            row(0) = dsdata.Tables("Tbl").Rows(intval).Item("Item_Description")
                            row(7) = "I"
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)
                        ElseIf itm_desc <> ITC_DESC_old Then

                            ' Same item close as on a store change, but the store stays open, so
                            ' only a new item heading follows.
                            row(0) = "Itemwise Total"
                            row(5) = FormatNumber(GrandTotal1, 2, , , False)
                            row(6) = FormatNumber(GrandTotal2, 2, , , False)
                            row(7) = "S"
                            StoreTotal1 = StoreTotal1 + GrandTotal1
                            StoreTotal2 = StoreTotal2 + GrandTotal2
                            GrandTotal1 = 0
                            GrandTotal2 = 0
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)
                            row(0) = dsdata.Tables("Tbl").Rows(intval).Item("Item_Description")
                            row(7) = "I"
                            objtable.Rows.Add(row)
                            Array.Clear(row, 0, row.Length)
                        End If
                    End If
                    ' A detail row has a blank first cell, so it sits under its item heading, and
                    ' slot 7 stays empty. Numbers use two decimals without digit grouping, so
                    ' 1234.5 shows as "1234.50".
                    row(0) = ""
                    row(1) = IIf(IsDBNull(dsdata.Tables(0).Rows(intval).Item("batchno")) = True, "", dsdata.Tables(0).Rows(intval).Item("batchno"))
                    row(2) = "No"
                    row(3) = IIf(IsDBNull(dsdata.Tables(0).Rows(intval).Item("expdate")) = True, "", dsdata.Tables(0).Rows(intval).Item("expdate"))
                    row(4) = If(IsDBNull(dsdata.Tables(0).Rows(intval).Item("Pur_Price")) = True, "", FormatNumber(CDbl(dsdata.Tables(0).Rows(intval).Item("Pur_Price")), 2, , , False))
                    row(5) = If(IsDBNull(dsdata.Tables(0).Rows(intval).Item("Curr_Stk")) = True, "", FormatNumber(CDbl(dsdata.Tables(0).Rows(intval).Item("Curr_Stk")), 2, , , False))
                    row(6) = If(IsDBNull(dsdata.Tables(0).Rows(intval).Item("Curr_Stk_Val")) = True, "", FormatNumber(CDbl(dsdata.Tables(0).Rows(intval).Item("Curr_Stk_Val")), 2, , , False))
                    objtable.Rows.Add(row)
                    Array.Clear(row, 0, row.Length)

                    ' No DBNull check is needed here, because every union branch yields Curr_Stk
                    ' through NVL or a literal 0. Curr_Stk_Val can be null when the purchase rate
                    ' is null, so it is treated as 0.
                    GrandTotal1 = GrandTotal1 + dsdata.Tables(0).Rows(intval).Item("Curr_Stk")
                    GrandTotal2 = GrandTotal2 + If(IsDBNull(dsdata.Tables(0).Rows(intval).Item("Curr_Stk_Val")), 0, dsdata.Tables(0).Rows(intval).Item("Curr_Stk_Val"))
                Next intval

                ' After the loop, the last item and store are still open, so they are closed the
                ' same way as in the loop. The grand total is then added from OverallTotal2.
                row(0) = "Itemwise Total"
                row(5) = FormatNumber(GrandTotal1, 2, , , False)
                row(6) = FormatNumber(GrandTotal2, 2, , , False)
                row(7) = "S"
                StoreTotal1 = StoreTotal1 + GrandTotal1
                StoreTotal2 = StoreTotal2 + GrandTotal2
                GrandTotal1 = 0
                GrandTotal2 = 0
                objtable.Rows.Add(row)
                Array.Clear(row, 0, row.Length)

                row(0) = "Store Wise Total Value"
                row(6) = FormatNumber(StoreTotal2, 2, , , False)
                row(7) = "H"
                OverallTotal1 = OverallTotal1 + StoreTotal1
                OverallTotal2 = OverallTotal2 + StoreTotal2
                StoreTotal1 = 0
                StoreTotal2 = 0
                objtable.Rows.Add(row)
                Array.Clear(row, 0, row.Length)

                ' Only values are summed at store and report level. OverallTotal1 is accumulated
                ' but not shown.
                row(0) = " *** Grand Total *** "
                row(6) = FormatNumber(OverallTotal2, 2, , , False)
                row(7) = "H"
                objtable.Rows.Add(row)
                Array.Clear(row, 0, row.Length)
                grdList.DataSource = objtable
                grdList.DataBind()
                ' Item 0 is the column-title row added first to objtable.
                grdList.Items(0).CssClass = "grdhead"
            End If

            ' Grid items match objtable rows one to one, so the marker in hidden cell 7 identifies
            ' each row kind. Headings ("I", "J") span columns 0–6. Totals ("S", "H") span 0–5 and
            ' leave column 6, the value, visible beside the merged label.
            For intval = 0 To objtable.Rows.Count - 1
                If grdList.Items(intval).Cells(7).Text = "I" Then
                    grdList.Items(intval).Cells(0).ColumnSpan = 7
                    For cellct = 1 To 6
                        grdList.Items(intval).Cells(cellct).Visible = False
                    Next
                End If

                If grdList.Items(intval).Cells(7).Text = "J" Then
                    grdList.Items(intval).Cells(0).ColumnSpan = 7
                    For cellct = 1 To 6
                        grdList.Items(intval).Cells(cellct).Visible = False
                    Next
                End If

                If grdList.Items(intval).Cells(7).Text = "S" Then
                    grdList.Items(intval).Cells(0).ColumnSpan = 6
                    For cellct = 1 To 5
                        grdList.Items(intval).Cells(cellct).Visible = False
                    Next
                    grdList.Items(intval).CssClass = "headwise"
                End If
                If grdList.Items(intval).Cells(7).Text = "H" Then
                    grdList.Items(intval).Cells(0).ColumnSpan = 6
                    For cellct = 1 To 5
                        grdList.Items(intval).Cells(cellct).Visible = False
                    Next
                    grdList.Items(intval).CssClass = "headwise"
                End If
            Next intval

            ' Ends by reloading the hospital name, address and phone into the header labels.
            If erstring <> "" Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(erstring))
            GetHospitalDetails()
        Catch ex As Exception
            ' Any other failure sends the exception message to the error page.
            If Not TypeOf ex Is Threading.ThreadAbortException Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(ex.Message))
        End Try

    End Sub
    ''' <summary>
    ''' The alert is registered through ScriptManager under the key "setalert", so it runs on both
    ''' full and partial postbacks. The return value is always True.
    ''' </summary>
    Function setalert(ByVal message As String) As Boolean
        ScriptManager.RegisterClientScriptBlock(Me.Page, Me.GetType, "setalert", "<script language='javascript'>alert('" + message + "');</script>", False)
        Return True
    End Function
    ''' <summary>
    ''' Fills the header labels from the first row of the hospital table, with the three address
    ''' lines joined by commas. On a failed query or an exception, only the name label is set, to a
    ''' fixed fallback.
    ''' </summary>
    Private Function GetHospitalDetails() As Boolean
        Dim dstHospital As New DataSet
        Try
            sSql = "Select HOC_NAME, HOC_ADD1 || ', ' || HOC_ADD2 || ', ' || HOC_ADD3 Address, hoc_phone from hospital"
            dstHospital = obj.DatasetFill("HMHOTEL", sSql, erstring)

            If erstring = "" Then
                If dstHospital.Tables(0).Rows.Count > 0 Then
                    lblHotel.Text = dstHospital.Tables(0).Rows(0).Item("HOC_NAME")
                    ' Appending "" turns a DBNull address or phone into an empty label instead of
                    ' failing the conversion.
                    lblAddress.Text = dstHospital.Tables(0).Rows(0).Item("Address") & ""
                    lblContactDtls.Text = dstHospital.Tables(0).Rows(0).Item("hoc_phone") & ""
                End If
            Else
                lblHotel.Text = "Riverside Care Centre"
            End If
        Catch ex As Exception
            lblHotel.Text = "Riverside Care Centre"
        End Try
    End Function
    ''' <summary>
    ''' Sends the report as an HTML document labelled as an Excel file. It writes a centred hospital
    ''' header, the banner and run date, the grid as currently rendered, and a footer with the time
    ''' and user. For example, the banner "Stock In Hand Report " gives the file name "Stock In Hand
    ''' Report .xls".
    ''' </summary>
    Protected Sub btnXls_Click(sender As Object, e As ImageClickEventArgs) Handles btnXls.Click
        Dim sw As StringWriter
        Dim hw As HtmlTextWriter
        Dim dshosp As Data.DataSet
        Dim hosname, address, contact, filename, username As String
        Try
            username = CStr(Session("uName"))
            filename = lblBanner.Text & ".xls"
            sw = New StringWriter
            hw = New HtmlTextWriter(sw)
            dshosp = New Data.DataSet
            ' Clears anything already buffered so the download holds only the HTML written below.
            Response.Clear()
            Response.Charset = ""
            Response.AddHeader("content-disposition", "attachment; filename=" & filename)
            Response.ContentType = "application/vnd.ms-excel"
            ' The hospital header is queried again here, with address parts joined by '-', rather
            ' than read from the page labels.
            sSql = "select hoc_name, hoc_add1||'-'||hoc_add2||'-'||hoc_add3 Address, hoc_phone from hospital"
            dshosp.Clear()
            dshosp = obj.DatasetFill("Hospital", sSql, erstring)
            If erstring <> "" Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(erstring))
            If dshosp.Tables("Hospital").Rows.Count > 0 Then
                hosname = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("hoc_name")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("hoc_name"))
                address = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("Address")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("Address"))
                contact = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("hoc_phone")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("hoc_phone"))
                Response.Write("<center><span style='color:Purple'><b>" & hosname & "</b><br />" & address & "<br />" & contact & "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>" & lblBanner.Text & "</b><br /></span><br>")
            Response.Write("<span style='color:Maroon'><b>" & lbldateselect.Text & "</b><br /></span><br>")
            grdList.HeaderStyle.Font.Bold = True
            grdList.HeaderStyle.ForeColor = System.Drawing.Color.Maroon
            ' grdList is rendered as it is on this postback, with its items restored from view
            ' state. BindGrid does not run on postbacks.
            grdList.RenderControl(hw)
            Response.Write(sw.ToString)
            'footer
            Response.Write("<br><span style='color:Purple;'>Date and Time : " & Format(Date.Now, "MMM d yyyy dddd HH:mm:ss") & "</span>")
            If username <> "" Then Response.Write("<br><span style='color:Purple;'>Printed User : " & username & "</span>")
            ' Response.End stops the page so no normal page markup is added to the file. The
            ' ThreadAbortException it raises is ignored by the Catch.
            Response.End()
        Catch ex As Exception
            If Not TypeOf ex Is Threading.ThreadAbortException Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same output as the Excel export, but sent with the Word content type and a .doc extension.
    ''' </summary>
    Protected Sub imgbtnword_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnword.Click
        Dim sw As StringWriter
        Dim hw As HtmlTextWriter
        Dim dshosp As DataSet
        Dim hosname, address, contact, filename, username As String
        Try
            username = CStr(Session("uName"))
            filename = lblBanner.Text & ".doc"
            sw = New StringWriter
            hw = New HtmlTextWriter(sw)
            Response.Clear()
            Response.Charset = ""
            Response.AddHeader("content-disposition", "attachment; filename=" & filename)
            Response.ContentType = "application/msword"
            dshosp = New DataSet
            sSql = "select hoc_name, hoc_add1||'-'||hoc_add2||'-'||hoc_add3 Address, hoc_phone from hospital"
            dshosp.Clear()
            dshosp = obj.DatasetFill("Hospital", sSql, erstring)
            If erstring <> "" Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(erstring))
            If dshosp.Tables("Hospital").Rows.Count > 0 Then
                hosname = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("hoc_name")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("hoc_name"))
                address = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("Address")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("Address"))
                contact = IIf(IsDBNull(dshosp.Tables("Hospital").Rows(0).Item("hoc_phone")) = True, "", dshosp.Tables("Hospital").Rows(0).Item("hoc_phone"))
                Response.Write("<center><span style='color:Purple'><b>" & hosname & "</b><br />" & address & "<br />" & contact & "</span></center><br>")
            End If
            Response.Write("<span style='color:Maroon'><b>" & lblBanner.Text & "</b><br /></span><br>")
            Response.Write("<span style='color:Maroon'><b>" & lbldateselect.Text & "</b><br /></span><br>")
            grdList.HeaderStyle.Font.Bold = True
            grdList.HeaderStyle.ForeColor = System.Drawing.Color.Maroon
            grdList.RenderControl(hw)
            Response.Write(sw.ToString)
            'footer
            Response.Write("<br><span style='color:Purple;'>Date and Time : " & Format(Date.Now, "MMM d yyyy dddd HH:mm:ss") & "</span>")
            If username <> "" Then Response.Write("<br><span style='color:Purple;'>Printed User : " & username & "</span>")
            Response.End()
        Catch ex As Exception
            If Not TypeOf ex Is Threading.ThreadAbortException Then Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Sends the rendered report by e-mail using the To, Cc, subject and body fields. Bcc is always
    ''' empty here.
    ''' </summary>
    Protected Sub btnSend_ServerClick(sender As Object, e As EventArgs) Handles btnSend.ServerClick
        'Sending mail
        Dim strTo As String = txtTo.Value
        Dim strCc As String = txtCc.Value
        Dim strSubject As String = txtSubject.Value
        Dim strBody As String = txtBody.Value


        SendMail(strTo, strCc, "", strSubject, strBody)


        'Reset
        txtTo.Value = ""
        ' After sending, the recipients and body are cleared but the subject is kept, and the grid
        ' style is reset.
        txtCc.Value = ""
        txtBody.Value = ""
        grdList.CssClass = "grdDetails"


    End Sub

    ''' <summary>
    ''' Renders the Trdetail control to HTML and appends it after the typed body, so the message
    ''' carries the report. Recipients are semicolon-separated lists.
    ''' </summary>
    Public Sub SendMail(ByVal strTo As String, ByVal strCc As String, ByVal strBcc As String, ByVal strSubject As String, ByVal strBody As String)

        Dim writer As New StringBuilder()
        Dim printWriter As New StringWriter(writer)
        Dim htmlWriter As New HtmlTextWriter(printWriter)
        Dim addresses() As String
        Dim cnt As Integer
        Trdetail.RenderControl(htmlWriter)

        Dim htmlToSend As String = writer.ToString()


        Dim l_objMailMessage As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage

        Try
        ' Split returns one element per separator gap. Two addresses with a trailing semicolon
        ' give three elements, and the empty one is skipped. An empty list yields a single empty
        ' element, so no recipient is added.
        addresses = Split(strTo, ";")
        cnt = addresses.Length


        'To adding
        For i = 1 To cnt
            If addresses(i - 1) <> "" Then
                l_objMailMessage.To.Add(addresses(i - 1))
            End If
        Next

        'cc
        addresses = Split(strCc, ";")
        cnt = addresses.Length
        For i = 1 To cnt
            If addresses(i - 1) <> "" Then
                l_objMailMessage.CC.Add(addresses(i - 1))
            End If
        Next

        'Bcc
        addresses = Split(strBcc, ";")
        cnt = addresses.Length
        For i = 1 To cnt
            If addresses(i - 1) <> "" Then
                l_objMailMessage.Bcc.Add(addresses(i - 1))
            End If
        Next


            l_objMailMessage.Subject = strSubject
            l_objMailMessage.Body = strBody + htmlToSend

            l_objMailMessage.IsBodyHtml = True
            l_objMailMessage.Priority = Net.Mail.MailPriority.Normal
            ' SmtpClient is created without a host, so its settings come from the application's
            ' mail configuration.
            Using smtp As New System.Net.Mail.SmtpClient
                smtp.Send(l_objMailMessage)
            End Using

        Catch ex As Exception
            ' Any failure, such as a malformed address or a send error, goes to the error page.
            ' The Finally still disposes the message when Redirect aborts the thread.
            Response.Redirect("ErrorForm.aspx?ViewString=" & Server.UrlEncode(ex.Message))
        Finally
            l_objMailMessage.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Runs for each grid item as it binds, including the column-title row. It sets alignment from
    ''' the marker in cell 7 and then hides that cell, so the marker stays readable in code but
    ''' never shows.
    ''' </summary>
    Protected Sub grdList_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdList.ItemDataBound
        ' Total rows centre their label, while headings and detail rows stay left-aligned. Text
        ' columns 1–3 align left and numeric columns 4–6 align right.
        If e.Item.Cells(7).Text = "H" Or e.Item.Cells(7).Text = "S" Then
            e.Item.Cells(0).HorizontalAlign = HorizontalAlign.Center
        Else
            e.Item.Cells(0).HorizontalAlign = HorizontalAlign.Left
        End If
        ' Store headings get a shaded background so each store's block stands out.
        If e.Item.Cells(7).Text = "J" Then
            e.Item.Cells(0).Style.Add("background-color", "#bbd8ff")
        End If
        e.Item.Cells(1).HorizontalAlign = HorizontalAlign.Left
        e.Item.Cells(2).HorizontalAlign = HorizontalAlign.Left
        e.Item.Cells(3).HorizontalAlign = HorizontalAlign.Left
        e.Item.Cells(4).HorizontalAlign = HorizontalAlign.Right
        e.Item.Cells(5).HorizontalAlign = HorizontalAlign.Right
        e.Item.Cells(6).HorizontalAlign = HorizontalAlign.Right
        e.Item.Cells(7).Visible = False
        ' Column 0 is bold for every row, including detail rows, whose first cell is blank.
        e.Item.Cells(0).Style.Add("font-weight", "bold")
    End Sub
End Class
