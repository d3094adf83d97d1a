Imports System.IO
Imports System.Reflection

''' <summary>
''' Drives the Item Price Structure screen as the menu program opens it, on the demo rows of
''' stubs/sqlserver.sh (PGPORT, default 5499).
''' </summary>
Public Class ScreenTests
    ''' <summary>
    ''' Read once, when the class is first used, and put directly into the ODBC connection string
    ''' that OpenScreen builds.
    ''' </summary>
    Private Shared ReadOnly sPort As String = If(Environment.GetEnvironmentVariable("PGPORT"), "5499")

    ' Sets the session as the menu program does, with the first iBranches branches, and opens the screen.
    Private Function OpenScreen(ByVal sRights As String, ByVal iBranches As Integer) As ICViewPStru
        ' The session values are module-level and shared, so each test overwrites what the
        ' previous test left. Every test has to come through here before it creates the screen.
        sCompName = "Demo Co"
        scompnameprint = "Demo Co For Print"
        sUserId = "TESTER"
        sMenudesc = "Item Price Structure"
        sAccess = sRights
        sBranCode = "1"
        sYearTag = "2026"
        ' Removes a trailing forward slash from the base directory, so the path matches
        ' Application.StartupPath, which has no trailing separator.
        sComponentPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        dsnCompType = "System.Data.Odbc"
        dsnCompStr = "Driver={PostgreSQL Unicode};Server=127.0.0.1;Port=" & sPort & ";Database=icpstru;Uid=postgres;"
        ' iBranches limits branches by code value, not by count. It gives the first n branches
        ' only if the codes run 1..n, and snoofbranches is then the number of rows returned.
        dtbranches = getdataseq(dsnCompType, dsnCompStr, "select brancode,brandesc from adbranches where brancode<=" & iBranches & " order by brancode")
        snoofbranches = dtbranches.Rows.Count
        ' Show is non-modal, so the test keeps control. The wait below is needed because SendKeys
        ' and ActiveForm checks depend on this form being active.
        Dim frm As New ICViewPStru
        frm.Show()
        frm.Activate()
        ' The window manager makes it the active window, which SendKeys types into.
        Dim dtUntil As Date = Now.AddSeconds(5)
        ' Pumps messages for at most five seconds. If the form never becomes active, the loop
        ' still ends and the test carries on.
        Do While Form.ActiveForm IsNot frm And Now < dtUntil
            Application.DoEvents()
        Loop
        Return frm
    End Function

    ' Runs handle on the next modal form, from a timer, while the call that opened it waits.
    Private Sub OnModal(ByVal handle As Action(Of Form))
        ' The timer ticks on the UI thread only while a message loop runs, such as the modal loop
        ' of ShowDialog. So OnModal must be called before the action that opens the dialog.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' The newest open form is the last in OpenForms. It must be both
                                 ' modal and active, so the handler does not run on the screen
                                 ' itself or on a dialog that is still opening. Stopping the timer
                                 ' first makes the handler run once.
                                 Dim frmTop As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                 If frmTop.Modal And Form.ActiveForm Is frmTop Then
                                     tmr.Stop()
                                     handle(frmTop)
                                 End If
                             End Sub
        tmr.Start()
    End Sub

    ' Runs action, closes the message box that it shows and returns the box's text.
    Private Function MessageOf(ByVal action As Action) As String
        Dim sText As String = Nothing
        OnModal(Sub(frm)
                    ' The text is read by reflection from the box's non-public instance field
                    ' msgbox_text, which the runtime's message box form must have.
                    sText = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
                    frm.Close()
                End Sub)
        ' The action blocks inside the modal box until the handler closes it, so sText is already
        ' set when it returns.
        action()
        Return sText
    End Function

    Private Function ReportHtml(ByVal frm As ICViewPStru) As String
        ' Calls the screen's non-public, parameterless ConvertToHtml, so tests can check the
        ' report markup without the browser dialog.
        Return GetType(ICViewPStru).GetMethod("ConvertToHtml", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
    End Function

    <Fact>
    Public Sub OpensWithSessionCaptionAndBranches()
        ' The rights strings "1110111" and "1111111" differ only in the fourth character. With the
        ' first, the print button is expected to be hidden; with the second, shown.
        Using frm As ICViewPStru = OpenScreen("1110111", 3)
            Assert.Equal("Item Price Structure @ Demo Co (TESTER) Rel. 1.0.0.0", frm.Text)
            Assert.False(frm.cmdPrnt.Visible)
            ' Each branch is listed as "code - description", and only the session branch
            ' (sBranCode "1") starts checked.
            Assert.Equal({"1 - Head Office", "2 - Dubai Branch", "3 - Muscat Branch"}, frm.BranchList.Items.Cast(Of String)())
            Assert.Equal({"1 - Head Office"}, frm.BranchList.CheckedItems.Cast(Of String)())
            Assert.True(frm.BranchList.Visible And frm.BranAll.Visible And frm.BranDefault.Visible)
        End Using
        ' With a single branch, the choice controls are expected to be hidden, yet that branch is
        ' still checked so a report has a branch to use.
        Using frm As ICViewPStru = OpenScreen("1111111", 1)
            Assert.True(frm.cmdPrnt.Visible)
            Assert.False(frm.BranchList.Visible Or frm.BranAll.Visible Or frm.BranDefault.Visible)
            Assert.Equal(1, frm.BranchList.CheckedItems.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ShowReportsCheckedBranchesForTheItem()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            ' Adds branch 2 to the preset branch 1, so I001 is expected once per branch.
            frm.BranchList.SetItemChecked(1, True)
            frm.itemcdfm.Text = "I001"
            frm.cmdShowReport.PerformClick()
            Dim dvRows As DataView = frm.DataGridView1.DataSource
            Assert.Equal(2, dvRows.Count)
            Assert.Equal({1, 2}, {CInt(dvRows(0)("rowid")), CInt(dvRows(1)("rowid"))})
            Assert.Equal({1, 2}, {CInt(dvRows(0)("brancode")), CInt(dvRows(1)("brancode"))})
            ' Branch 1: 20 in at 250 and 5 out at 62.50; the cancelled receipt is left out.
            Assert.Equal(12.5D, CDec(dvRows(0)("costprice")))
            Assert.Equal(10.5D, CDec(dvRows(1)("costprice")))
            Assert.Equal(14.5D, CDec(dvRows(1)("salesprice")))
            ' Key and working columns are expected to be hidden in the grid, leaving only the
            ' price columns shown.
            For Each sName As String In {"brancode", "qty", "rate", "amount"}
                Assert.False(frm.DataGridView1.Columns(sName).Visible)
            Next
            ' Printing is expected to be enabled once the grid holds rows.
            Assert.True(frm.cmdPrnt.Enabled)
        End Using
        ' A two-digit branch code goes into the filter whole.
        Using frm As ICViewPStru = OpenScreen("1111111", 12)
            frm.BranchList.SetItemChecked(0, False)
            ' In the list order of the twelve loaded branches, index 3 is expected to hold branch
            ' 12.
            frm.BranchList.SetItemChecked(3, True)
            frm.itemcdfm.Text = "I001"
            frm.cmdShowReport.PerformClick()
            Dim dvRows As DataView = frm.DataGridView1.DataSource
            Assert.Equal(12, CInt(dvRows(0)("brancode")))
            ' A single row shows that branches whose codes only share a leading digit with 12 are
            ' not matched.
            Assert.Equal(1, dvRows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ShowWithoutBranchRunsNoQuery()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            frm.BranchList.SetItemChecked(0, False)
            ' An unknown invariant name makes DbProviderFactories.GetFactory throw. The expected
            ' message therefore shows that the empty-selection check runs before any data access.
            dsnCompType = "No.Such.Provider"
            Assert.Equal("Invalid Branch Selection!", MessageOf(Sub() frm.cmdShowReport.PerformClick()))
            ' No query ran, so the grid is still unbound.
            Assert.Null(frm.DataGridView1.DataSource)
        End Using
    End Sub

    <Fact>
    Public Sub ShowOnNoRowsSaysSo()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            ' I004 is cancelled: its branch price is left out.
            frm.itemcdfm.Text = "I004"
            Assert.Equal("Data not exist for selected criteria", MessageOf(Sub() frm.cmdShowReport.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub CloseExitAndFileExitCloseTheScreen()
        ' Not wrapped in Using, because each exit path is expected to dispose the form; each path
        ' gets a fresh screen.
        Dim frm As ICViewPStru = OpenScreen("1111111", 3)
        frm.cmdExt.PerformClick()
        Assert.True(frm.IsDisposed)
        frm = OpenScreen("1111111", 3)
        frm.ExitToolStripMenuItem.PerformClick()
        Assert.True(frm.IsDisposed)
        frm = OpenScreen("1111111", 3)
        frm.ExitToolStripMenuItem2.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub EnterInItemCodeMovesToBrand()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            frm.itemcdfm.Focus()
            ' SendKeys types into the active window, which is why OpenScreen waits for activation.
            SendKeys.Send("{ENTER}")
            ' A message loop handles the key, as in the running program.
            Dim ctxLoop As New ApplicationContext
            ' Application.Run on a context gives a real message loop for 300 ms, and the timer's
            ' ExitThread then returns control to the test.
            Dim tmr As New Timer With {.Interval = 300}
            AddHandler tmr.Tick, Sub()
                                     tmr.Stop()
                                     ctxLoop.ExitThread()
                                 End Sub
            tmr.Start()
            Application.Run(ctxLoop)
            ' Enter in the item code box is expected to move focus to the brand code box.
            Assert.Same(frm.brandcdfm, frm.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub ItemLookupPutsThePickedCode()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            ' Selects the second help row, then presses Enter so that HelpList's ProcessCmdKey
            ' returns OK. HelpShow then reads that row's itemcode.
            OnModal(Sub(dlg)
                        Dim dgvHelp As DataGridView = CType(dlg, HelpList).DataGridView1
                        dgvHelp.CurrentCell = dgvHelp.Rows(1).Cells(0)
                        SendKeys.Send("{ENTER}")
                    End Sub)
            frm.h_itemcdfm.PerformClick()
            Assert.Equal("I002", frm.itemcdfm.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BrandLookupClosedUnpickedKeepsTheText()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            frm.brandcdfm.Text = "B0"
            ' Closing a modal form without a choice leaves DialogResult as Cancel, so HelpShow
            ' returns the text it was given.
            OnModal(Sub(dlg) dlg.Close())
            ' OnKeyDown is protected, so F2 is raised through reflection on the brand box, which
            ' is expected to open the brand lookup.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.brandcdfm, {New KeyEventArgs(Keys.F2)})
            Assert.Equal("B0", frm.brandcdfm.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintShowsTheVisibleColumnsReport()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            frm.itemcdfm.Text = "I001"
            frm.cmdShowReport.PerformClick()
            Dim dlgShown As Form = Nothing
            ' Records the dialog and closes it, so that the print click returns.
            OnModal(Sub(dlg)
                        dlgShown = dlg
                        dlg.Close()
                    End Sub)
            frm.cmdPrnt.PerformClick()
            Assert.IsType(Of ShowHTMLRpt)(dlgShown)
            ' The HTML is expected to carry the print company name and only the grid's visible
            ' columns, with the item's values as cells.
            Dim sHtml As String = ReportHtml(frm)
            For Each sPart As String In {"Demo Co For Print", ">itemcode<", ">costprice<", ">I001<", ">Steel Bolt 10mm<", ">12.5<"}
                Assert.Contains(sPart, sHtml)
            Next
            Assert.DoesNotContain(">brancode<", sHtml)
            Assert.DoesNotContain(">qty<", sHtml)
        End Using
    End Sub

    <Fact>
    Public Sub PrintAndExportOnEmptyGridSaySo()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            ' No report has been shown, so the grid is empty for both print and export.
            Assert.Equal("Data not exist for selected criteria", MessageOf(Sub() frm.cmdPrnt.PerformClick()))
            Assert.Equal("No Data Exist to Export!", MessageOf(Sub() frm.ExportToExcelToolStripMenuItem.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheReportTable()
        ' A fresh GUID name keeps runs from overwriting each other's file.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            frm.itemcdfm.Text = "I001"
            frm.cmdShowReport.PerformClick()
            ' Mono's save dialog: type the name in its file name box and press Save.
            OnModal(Sub(dlg)
                        Dim ctlControls = dlg.Controls.Cast(Of Control)()
                        ' Of the dialog's combo boxes, the editable one is taken as the file name
                        ' box.
                        ctlControls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sFile
                        ctlControls.OfType(Of Button).First(Function(c) c.Text = "Save").PerformClick()
                    End Sub)
            frm.ExportToExcelToolStripMenuItem.PerformClick()
            ' The written file is expected to be exactly the report HTML.
            Assert.Equal(ReportHtml(frm), File.ReadAllText(sFile))
        End Using
        ' Runs after Using, so the screen is closed before the file is removed.
        File.Delete(sFile)
    End Sub

    <Fact>
    Public Sub SelectAllAndSelectDefaultSetTheBranches()
        Using frm As ICViewPStru = OpenScreen("1111111", 3)
            ' Checks every listed branch, so all three are expected in the result.
            frm.BranAll.PerformClick()
            frm.cmdShowReport.PerformClick()
            Dim dvRows As DataView = frm.DataGridView1.DataSource
            ' Distinct branch codes are sorted, so the check does not depend on row order.
            Assert.Equal({1, 2, 3}, dvRows.ToTable(True, "brancode").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).OrderBy(Function(i) i))
            ' I002 has prices but no stock at branch 2: a zero quantity gives a zero cost price.
            dvRows.RowFilter = "itemcode='I002' and brancode=2"
            ' Double division by zero would give infinity or NaN. 0 is expected instead, the same
            ' rule calcDiv keeps.
            Assert.Equal(0D, CDec(dvRows(0)("costprice")))
            ' Resets the list to the session branch alone.
            frm.BranDefault.PerformClick()
            Assert.Equal({"1 - Head Office"}, frm.BranchList.CheckedItems.Cast(Of String)())
        End Using
    End Sub
End Class
