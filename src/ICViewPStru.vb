' Shows a per-item, per-branch price structure: purchase and wholesale prices from the item rate
' table, next to a cost worked out from stock-transaction quantities and cost amounts. Load sets
' the caption and permission flags and fills the branch checklist with the current branch checked.
' The report button joins the checked branches, brand and item filters into one SQL statement,
' fetches it into dtTable, fills in rate and cost per row and binds the grid. Print and Excel
' export both render only the grid's visible columns through ConvertToHtml, so the column
' visibility set after binding decides what reaches the output. Branch codes pass to the query
' through the shared sbranlist value.
Imports System.Data
Imports System.IO
Imports System.Text

Public Class ICViewPStru
    Dim misErrors As VariantType
    Dim mQuery As String
    Dim mErrMessage As String
    ''' <summary>
    ''' The permission flags are each filled in Load from one character position of sAccess, where
    ''' "1" means granted.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    ''' <summary>
    ''' Holds the result of the last report query; the grid is bound to its DefaultView, so the
    ''' grid, print and export all read this data.
    ''' </summary>
    Dim dtTable As DataTable
    Dim AlowExport As Boolean
    Dim AlowEmail As Boolean
    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers, so Enter moves focus to
    ''' the next field; Enter on any other control, and every other key, gets the normal handling.
    ''' The match is on the exact type name, uppercased, so a control of a derived type with another
    ''' name does not get the Tab behaviour. The key is read from WParam, which carries the key code
    ''' without modifiers, so Shift+Enter is also treated as Enter.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim keyCode As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case keyCode
            Case Keys.Enter
                Dim activeCtlType As String = Me.ActiveControl.GetType().Name.Trim().ToUpper()
                Select Case activeCtlType
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)
                End Select

            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)

        End Select

    End Function

    ''' <summary>
    ''' Builds the caption, reads the access flags and fills the branch checklist; the list order
    ''' set here is relied on by BranDefault.
    ''' </summary>
    Private Sub ICViewPStru_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ComponentVersion As String = ""
        Dim ComponentFileInfo
        Dim LibraryName As String = Me.GetType().Assembly.GetName().Name
        LibraryName += ".dll" ' Remember that this is a DLL and not an EXE
        ' The version is read from a DLL named after this assembly in sComponentPath; if no such
        ' file exists the caption ends in an empty release number.
        If System.IO.File.Exists(sComponentPath + "\" + LibraryName) Then
            ComponentFileInfo = _
            FileVersionInfo.GetVersionInfo(sComponentPath + "\" + LibraryName)
            ComponentVersion = ComponentFileInfo.FileVersion.ToString
        End If
        Me.Text = sMenudesc + " @ " + sCompName + " (" + sUserId + ") Rel. " + ComponentVersion
        ' Mid is 1-based and returns an empty string past the end, so a short sAccess leaves the
        ' later flags False. For example "1101011" gives add, edit, print, export and email but
        ' not delete; position 5 is not read here.
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"
        AlowExport = Mid(sAccess, 6, 1) = "1"
        AlowEmail = Mid(sAccess, 7, 1) = "1"

        cmdPrnt.Visible = AlowPrnt

        BranchList.Enabled = True
        BranchList.Items.Clear()
        ' Item index ictr is the dtbranches row index, and only rows whose code equals sBranCode
        ' start checked.
        For ictr As Integer = 0 To dtbranches.Rows.Count - 1
            BranchList.Items.Add(dtbranches.Rows(ictr)("brancode") & " - " & dtbranches.Rows(ictr)("brandesc"))
            If dtbranches.Rows(ictr)("brancode") = sBranCode Then
                BranchList.SetItemCheckState(ictr, CheckState.Checked)
            End If
        Next

        ' With one branch the list and its buttons are hidden, but the current branch stays
        ' checked, so the report still filters on it.
        BranchList.Visible = snoofbranches > 1
        BranAll.Visible = snoofbranches > 1
        BranDefault.Visible = snoofbranches > 1
    End Sub

    Private Sub BranAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranAll.Click
        For ictr As Integer = 0 To BranchList.Items.Count - 1
            BranchList.SetItemChecked(ictr, True)
        Next
    End Sub
    Private Sub BranDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranDefault.Click
        For ictr As Integer = 0 To BranchList.Items.Count - 1
            ' Indexes dtbranches by list position, which is correct only while the list keeps the
            ' row order it was given in Load.
            BranchList.SetItemChecked(ictr, dtbranches.Rows(ictr)("brancode") = sBranCode)
        Next
    End Sub

    Private Sub h_itemcdfm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_itemcdfm.Click
        ' Opens the item code lookup and puts its result in the field; sBranCode must be numeric
        ' text, because CType to Integer throws otherwise.
        itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", CType(sBranCode, Integer), "")
        itemcdfm.Focus()
    End Sub

    ''' <summary>
    ''' F2 opens the same item lookup as the help button.
    ''' </summary>
    Private Sub itemcdfm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles itemcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            itemcdfm.Text = HelpShow("itemcode", Me.Name, itemcdfm.Text, "itemcode", CType(sBranCode, Integer), "")
            itemcdfm.Focus()
        End If
    End Sub
    Private Sub h_brandcdfm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_brandcdfm.Click
        brandcdfm.Text = HelpShow("itembrand", Me.Name, brandcdfm.Text, "brandcode", CType(sBranCode, Integer), "")
        brandcdfm.Focus()
    End Sub
    ''' <summary>
    ''' F2 opens the same brand lookup as the help button.
    ''' </summary>
    Private Sub brandcdfm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles brandcdfm.KeyDown
        If e.KeyCode = Keys.F2 Then
            brandcdfm.Text = HelpShow("itembrand", Me.Name, brandcdfm.Text, "brandcode", CType(sBranCode, Integer), "")
            brandcdfm.Focus()
        End If
    End Sub
    Private Function SqlText(ByVal sValue As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        Return Replace(sValue, "'", "''")
    End Function
    Private Sub cmdShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowReport.Click
        misErrors = VariantType.Empty
        If misErrors > 0 Then
            Exit Sub
        End If
        sbranlist = ""
        ' Each checked entry reads "code - desc", and the code before " - " goes into the list.
        ' The codes are joined by commas with no quotes and then inlined into both IN clauses.
        For Each item In BranchList.CheckedItems
            If Len(Trim(sbranlist)) <> 0 Then sbranlist += ","
            ' InStr is 1-based, so for "01 - Main" it returns 3 and Left takes the 2 characters
            ' "01".
            sbranlist += Microsoft.VisualBasic.Left(UCase(item.ToString), InStr(item.ToString, " - ") - 1)
        Next
        ' With no branch checked the report stops before any query runs.
        If Len(Trim(sbranlist)) <= 0 Then
            MsgBox("Invalid Branch Selection!")
            Exit Sub
        End If
        ' The outer query sums the two halves of the union per item and branch, so prices from the
        ' rate table and totals from transactions end up on one row; Rate is a placeholder filled
        ' in after the fetch.
        mQuery = "select dt.ItemCode,dt.ItemDesc,dt.PkngUnit,dt.Branddesc as Brand,dt.BranCode,dt.BranDesc as Branch,dt.BranCurrency,"
        mQuery += "sum(isnull(dt.PurchasePrice,0)) as PurchasePrice,sum(isnull(dt.SalesPrice,0)) as SalesPrice,sum(isnull(dt.CostPrice,0)) as CostPrice,"
        mQuery += "sum(isnull(dt.Qty,0)) as Qty,00000000000.0000 as Rate,sum(isnull(dt.Amount,0)) as Amount "
        mQuery += "from ("
        ' First half: every non-cancelled item with its rate rows per branch, with zero quantity
        ' and amount; the zero literals' digit counts shape the decimal type of those union
        ' columns.
        mQuery += "select a.ItemCode,a.ItemDesc,a.PkngUnit,b.BrandDesc," ' 4
        mQuery += "c.BranCode,d.BranDesc,d.BranCurrency,c.PrPrice as PurchasePrice,c.WhPrice as SalesPrice,0000000000.00 as CostPrice," ' 10
        mQuery += "0000000000.000 as Qty,0000000000.0000 as Rate,00000000000.00 as Amount "
        mQuery += "from (((icitems a "
        mQuery += "left join icitembrands b on b.brandcode=a.brandcode) "
        mQuery += "left join icitemrate c on c.itemcode=a.itemcode) "
        mQuery += "left join adbranches d on d.brancode=c.brancode) "
        ' An item counts as cancelled only when iscancel is above zero; null or zero is kept.
        mQuery += "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(brandcdfm.Text)) <> 0 Then
            ' A between with the same value at both ends is an equality test; the brand filter
            ' uses the text untrimmed, while the item filter trims it.
            mQuery += "and (a.brandcode between '" & SqlText(brandcdfm.Text) & "' and '" & SqlText(brandcdfm.Text) & "') "
        End If
        If Len(Trim(itemcdfm.Text)) > 0 Then
            mQuery += "and (a.itemcode between '" & SqlText(Trim(itemcdfm.Text)) & "' and '" & SqlText(Trim(itemcdfm.Text)) & "') "
        End If
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and c.brancode in(" & sbranlist & ") "
        End If
        ' Union all keeps both halves' rows for the same item and branch, so the outer group by
        ' can add them together.
        mQuery += "union all "
        mQuery += "select a.itemcode,c.itemdesc,c.pkngunit,e.branddesc,a.brancode,d.brandesc,d.BranCurrency,0,0,0," ' 10
        ' The absolute quantity times drcrsign makes the sign come only from drcrsign, e.g. qty -5
        ' with drcrsign 1 adds +5, and a null sign adds 0.
        mQuery += "sum(abs(isnull(a.qty,0))*isnull(a.drcrsign,0)) as qty,"
        mQuery += "0.0000 as rate,"
        mQuery += "sum(abs(isnull(a.costamnt,0))*isnull(a.drcrsign,0)) as amount "
        ' sYearTag is appended to the table names, so transactions and item details come from the
        ' table set it names.
        mQuery += "from ictran" + sYearTag + " a "
        mQuery += "left join icitems" + sYearTag + " c on c.itemcode=a.itemcode "
        mQuery += "left join icitembrands e on e.brandcode=c.brandcode "
        mQuery += "left join adbranches d on d.brancode=a.brancode "
        ' Only transactions with stcktran of 1 or more count toward quantity and cost.
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.stcktran>=1 "
        If Len(Trim(itemcdfm.Text)) > 0 Then
            mQuery += "and (a.itemcode between '" & SqlText(Trim(itemcdfm.Text)) & "' and '" & SqlText(Trim(itemcdfm.Text)) & "') "
        End If
        If Len(Trim(brandcdfm.Text)) <> 0 Then
            mQuery += "and (c.brandcode between '" & SqlText(brandcdfm.Text) & "' and '" & SqlText(brandcdfm.Text) & "') "
        End If
        If Len(Trim(sbranlist)) > 0 Then
            mQuery += "and a.brancode in(" & sbranlist & ") "
        End If
        mQuery += "group by a.itemcode,c.itemdesc,c.pkngunit,e.branddesc,a.brancode,d.brandesc,d.BranCurrency "
        mQuery += ") dt "
        mQuery += "group by dt.ItemCode,dt.ItemDesc,dt.PkngUnit,dt.Branddesc,dt.BranCode,dt.BranDesc,dt.BranCurrency "
        ' Sorts by the first five selected columns: item code, description, packing unit, brand
        ' and branch code.
        mQuery += "order by 1,2,3,4,5"
        dtTable = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Dim Datarow As DataRow
        If dtTable.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
        Else
            For Each Datarow In dtTable.Rows
                ' Both rate and cost price are amount divided by quantity through calcDiv, cost
                ' rounded to 4 places; e.g. amount 250 and qty 8 give 31.25.
                Datarow("rate") = calcDiv(Val(Datarow("amount")), Val(Datarow("qty")))
                Datarow("CostPrice") = Math.Round(calcDiv(Val(Datarow("amount")), Val(Datarow("qty"))), 4)
            Next
            ' Marks the filled-in values as unchanged so the table holds no pending edits.
            dtTable.AcceptChanges()
            DataGridView1.DataSource = dtTable.DefaultView
            With DataGridView1
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = True
                .ColumnHeadersVisible = True
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .MultiSelect = True
            End With
            ' Hidden columns are left out of the printed and exported HTML, so qty, rate and
            ' amount feed the cost calculation but never appear in the output.
            With DataGridView1
                .Columns("rowid").Width = 50
                .Columns("itemcode").Width = 80
                .Columns("itemdesc").Width = 200
                .Columns("pkngunit").Width = 75
                .Columns("brand").Width = 150
                .Columns("brancode").Visible = False
                .Columns("branch").Width = 100
                .Columns("brancurrency").Width = 75
                .Columns("purchaseprice").Width = 100
                .Columns("salesprice").Width = 100
                .Columns("costprice").Width = 100
                .Columns("qty").Visible = False
                .Columns("rate").Visible = False
                .Columns("amount").Visible = False
                .Columns("purchaseprice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("salesprice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("costprice").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            ' Print is enabled only when the bound result has rows.
            If DataGridView1.RowCount > 0 Then
                cmdPrnt.Enabled = True
            Else
                cmdPrnt.Enabled = False
            End If
        End If
    End Sub
    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefrPrnt(1)
    End Sub
    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrnt.Click
        RefrPrnt(2)
    End Sub
    ''' <summary>
    ''' Both destination 1 and 2 show the same HTML report in a modal dialog; any other value does
    ''' nothing.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        misErrors = VariantType.Empty
        If misErrors > 0 Then
            Exit Sub
        End If
        ' With an empty grid nothing is rendered and the user is told there is no data.
        If DataGridView1.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        If destout = 1 Or destout = 2 Then
            Me.Cursor = Cursors.Default
            Dim sReportHtml As String = ConvertToHtml()
            Me.Cursor = Cursors.Default
            Dim showHTMLReport As New ShowHTMLRpt
            With showHTMLReport
                .WebBrowser1.DocumentText = sReportHtml
                .ShowDialog()
            End With
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub
    Private Sub ICViewPStru_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Writes the same HTML as the printed report to the chosen file with an .xls extension;
    ''' cancelling the dialog writes nothing.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Data Exist to Export!")
            Exit Sub
        Else
            ' Excel opens the report's HTML table saved as .xls.
            Dim dlgSave As New SaveFileDialog
            dlgSave.Filter = "Excel Files (*.xls)|*.xls"
            If dlgSave.ShowDialog() = DialogResult.OK Then
                File.WriteAllText(dlgSave.FileName, ConvertToHtml())
            End If
        End If

    End Sub

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub DataGridView1_CellContentClick_1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub
    Private Sub cmdXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Data Exist to Export!")
            Exit Sub
        Else
        End If
    End Sub
    ''' <summary>
    ''' Renders the grid as an HTML table: one header row of the visible columns' header texts, then
    ''' one row per grid row holding only visible cells. Columns aligned MiddleRight in the grid are
    ''' right-aligned in the HTML, all others left-aligned. A null or blank cell becomes a
    ''' non-breaking space so the cell keeps its border.
    ''' </summary>
    Private Function ConvertToHtml() As String
        Dim sHtml As New StringBuilder
        sHtml.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        sHtml.Append("<head>")
        sHtml.Append("<title>")
        sHtml.Append("</title>")
        sHtml.Append("<style>")
        sHtml.Append("p.ex1 {")
        sHtml.Append("padding-bottom: 25px;")
        sHtml.Append("}")
        sHtml.Append("</style>")
        sHtml.Append("</head>")
        sHtml.Append("<body>")
        sHtml.Append("<br />")
        ' The heading carries the company print name, followed by the fixed report title.
        sHtml.Append("<center><h1>" + scompnameprint + "</center></h1>")
        sHtml.Append("<center><h3>Item Price Structure</center></h3>")
        sHtml.Append("<br />")
        sHtml.Append("<p class='ex1'>")
        sHtml.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        sHtml.Append("style='border: solid 1px blue; font-size: x-small;'>")
        sHtml.Append("<tr align='center' valign='top'>")
        ' Visibility is checked column by column here and again in the row loop, so headers and
        ' cells stay lined up.
        For i = 0 To DataGridView1.Columns.Count - 1
            If (DataGridView1.Columns(i).Visible = True) Then
                sHtml.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                sHtml.Append(DataGridView1.Columns(i).HeaderText)
                sHtml.Append("</td>")
            End If
        Next
        sHtml.Append("</tr>")
        For rowcount As Integer = 0 To DataGridView1.Rows.Count - 1
            sHtml.Append("<tr align='left' valign='top'>")
            For colCount As Integer = 0 To DataGridView1.Columns.Count - 1
                If (DataGridView1.Columns(colCount).Visible = True) Then
                    If DataGridView1.Columns(colCount).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                        sHtml.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                        If IsDBNull(DataGridView1.Rows(rowcount).Cells(colCount).Value) Then
                            sHtml.Append("&nbsp")
                        ElseIf Len(Trim(DataGridView1.Rows(rowcount).Cells(colCount).Value)) <= 0 Then
                            sHtml.Append("&nbsp")
                        Else
                            sHtml.Append(DataGridView1.Rows(rowcount).Cells(colCount).Value)
                        End If
                        sHtml.Append("</td>")
                    Else
                        sHtml.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        If IsDBNull(DataGridView1.Rows(rowcount).Cells(colCount).Value) Then
                            sHtml.Append("&nbsp")
                        ElseIf Len(Trim(DataGridView1.Rows(rowcount).Cells(colCount).Value)) <= 0 Then
                            sHtml.Append("&nbsp")
                        Else
                            sHtml.Append(DataGridView1.Rows(rowcount).Cells(colCount).Value)
                        End If
                        sHtml.Append("</td>")
                    End If
                End If
            Next
            sHtml.Append("</tr>")
        Next
        sHtml.Append("</table>")
        sHtml.Append("</p>")
        sHtml.Append("</body>")
        sHtml.Append("</html>")
        Return sHtml.ToString()
    End Function

End Class
