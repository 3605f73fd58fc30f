''' <summary>
''' The dialogs the main window opens, each through its own rule.
''' </summary>
Public Class DialogTests
    Inherits DataTest

    ''' <summary>Job 4, Store > Open: only shown stores are offered, by name.</summary>
    <Fact>
    Public Sub StoreOpen_OffersShownStoresByName_AndReturnsTheChosenID()
        Dim lngDeptID As Long
        Dim objZed As CStore = NewStore("Zed Mart", lngDeptID)
        Dim objAce As CStore = NewStore("Ace Foods", lngDeptID)
        ' Zed Mart is created before Ace Foods, so the expected order Ace, Zed shows that the
        ' stores are sorted by name and not kept in creation order; the hidden Gone Grocer must
        ' not be offered at all.
        NewStore("Gone Grocer", lngDeptID).Hide()

        OnUi(Sub()
                 Dim frmLoadStore As New FrmLoadStore(objFileStoreItems)
                 ' The callback is armed before ShowDialog because ShowDialog blocks until the
                 ' dialog closes, so nothing after it could reach the open form.
                 WhenShown(Of FrmLoadStore)(Sub(f)
                                                ' The combo's items are the CStore objects of the
                                                ' bound collection; strName is what DisplayMember
                                                ' shows.
                                                Assert.Equal(New String() {"Ace Foods", "Zed Mart"}, f.cboStores.Items.Cast(Of CStore).Select(Function(s) s.strName).ToArray())
                                                ' Index 1 is Zed Mart after the name sort, so
                                                ' SelectedValue, bound to lngID, must become
                                                ' objZed's ID.
                                                f.cboStores.SelectedIndex = 1
                                                f.btnOk.PerformClick()
                                            End Sub)
                 Assert.Equal(DialogResult.OK, frmLoadStore.ShowDialog())
                 ' The combo keeps its selection after the dialog closes, so the ID is still
                 ' readable here until Dispose.
                 Assert.Equal(objZed.lngID, CLng(frmLoadStore.cboStores.SelectedValue))
                 frmLoadStore.Dispose()
             End Sub)
    End Sub

    ''' <summary>Job 16, List > Open: the store's lists, newest first, by date and name.</summary>
    <Fact>
    Public Sub ListOpen_OffersTheStoresListsNewestFirst()
        Dim lngDeptID As Long
        Dim objStore As CStore = NewStore("Corner", lngDeptID)
        ' The three lists are created as oldest, newest, middle, so insertion order alone could
        ' not give the expected newest-first result.
        NewList(objStore, "March", #3/1/2026#, 0.08)
        Dim objNewest As CList = NewList(objStore, "May", #5/1/2026#, 0.08)
        NewList(objStore, "April", #4/1/2026#, 0.08)
        ' A list for another store, newer than all of Corner's lists, must not appear; this shows
        ' that the lists are filtered by store before SortByDateDesc runs.
        NewList(NewStore("Other", lngDeptID), "Elsewhere", #6/1/2026#, 0.08)

        OnUi(Sub()
                 Dim frmLoadList As New FrmLoadList(objStore, objFileListItems, objFileStoreItems)
                 Assert.Equal(New String() {"May", "April", "March"}, frmLoadList.cboLists.Items.Cast(Of CList).Select(Function(l) l.strName).ToArray())
                 ' Binding selects the first item, so after the descending sort the newest list is
                 ' shown, as its strLongName.
                 Assert.Equal(objNewest.strLongName, frmLoadList.cboLists.Text)
                 Assert.Equal(objNewest.lngID, CLng(frmLoadList.cboLists.SelectedValue))
                 frmLoadList.Dispose()
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 10, Store > Edit Departments: add and rename through FrmDepartmentName, whose box drops
    ''' typed commas, and delete (hide) after confirmation.
    ''' </summary>
    <Fact>
    Public Sub EditDepartments_AddRenameAndDelete()
        Dim lngDairyID As Long
        Dim objStore As CStore = NewStore("Corner", lngDairyID)
        ' Milk is the only item in Dairy, so deleting Dairy should leave the store with no items
        ' at all.
        Dim lngMilkID As Long = objStore.AddItem("Milk", 2D, lngDairyID, "Gallon", False)

        OnUi(Sub()
                 ' The department editor is shown modeless, so its Add and Edit buttons open
                 ' FrmDepartmentName modally, and the armed callbacks answer those dialogs.
                 Dim frmDepts As New FrmAddEditDepartment(objStore)
                 frmDepts.Show()
                 WhenShown(Of FrmDepartmentName)(Sub(f)
                                                     Dim comma As New KeyPressEventArgs(","c)
                                                     ' The KeyPress handler is called directly; Handled
                                                     ' set to True is what makes the text box drop the
                                                     ' comma.
                                                     CallPrivate(f, "txtDepartmentName_KeyPress", f.txtDepartmentName, comma)
                                                     Assert.True(comma.Handled)
                                                     f.txtDepartmentName.Text = "Bakery"
                                                     f.btnOk.PerformClick()
                                                 End Sub)
                 ' After Add, the new department is the one selected.
                 frmDepts.btnAdd.PerformClick()
                 Assert.Equal("Bakery", CType(frmDepts.lstDepts.SelectedItem, CDepartment).strName)

                 ' Edit opens the name dialog filled with the selected department's name, here the
                 ' one just added.
                 WhenShown(Of FrmDepartmentName)(Sub(f)
                                                     Assert.Equal("Bakery", f.txtDepartmentName.Text)
                                                     f.txtDepartmentName.Text = "Breads"
                                                     f.btnOk.PerformClick()
                                                 End Sub)
                 frmDepts.btnEdit.PerformClick()
                 ' The departments are listed by name, so the renamed Breads sorts before Dairy.
                 Assert.Equal(New String() {"Breads", "Dairy"}, frmDepts.lstDepts.Items.Cast(Of CDepartment).Select(Function(d) d.strName).ToArray())

                 frmDepts.lstDepts.SelectedIndex = 1
                 ' Cancel is preset as the answer to the delete confirmation, so this first click
                 ' must leave both departments.
                 AnswerMessage("Cancel")
                 frmDepts.btnDelete.PerformClick()
                 Assert.Equal(2, frmDepts.lstDepts.Items.Count)
                 AnswerMessage("OK")
                 frmDepts.btnDelete.PerformClick()
                 Assert.Equal(New String() {"Breads"}, frmDepts.lstDepts.Items.Cast(Of CDepartment).Select(Function(d) d.strName).ToArray())
                 frmDepts.Dispose()
             End Sub)
        ' Deleting hides the department with its items.
        Assert.False(objStore.ExistsDepartment(lngDairyID))
        ' The count is 0 because Milk was the only item and it goes hidden with Dairy.
        Assert.Equal(0, objStore.objGetAllItems().Count)
    End Sub

    ''' <summary>
    ''' Job 27, Edit > Options: the tax rate is shown and entered as a percent and saved as a
    ''' fraction; a rate that is not a number is refused and nothing is saved.
    ''' </summary>
    <Fact>
    Public Sub Options_SavesTaxRateAsFractionAndLargePrint_RefusesANonNumber()
        Dim objOptions As New COptions
        Dim messages As New List(Of String)

        OnUi(Sub()
                 Dim frm As New frmOptions
                 ' With no saved TaxRate, GetOption returns an empty string; converting it to
                 ' Double throws, so the constructor's Catch uses 0.08, and LargePrint is
                 ' unchecked because an empty string is not "True".
                 Assert.Equal(Format(0.08, "Percent"), frm.txtTaxRate.Text)
                 Assert.False(frm.chkLargePrint.Checked)
                 WhenShown(Of frmOptions)(Sub(f)
                                              ' "seven" fails IsNumeric even after spaces and "%"
                                              ' are stripped, so btnOk only shows the message and
                                              ' the dialog stays open.
                                              f.txtTaxRate.Text = "seven"
                                              AnswerMessage("OK", messages)
                                              f.btnOk.PerformClick()
                                              ' The second step waits until the same form is still
                                              ' open and one message has arrived, which shows that
                                              ' the refusal did not close it.
                                              WhenShown(Function(open) open Is f AndAlso messages.Count = 1,
                                                        Sub(open)
                                                            ' "7.5 %" loses the space and the "%" to become
                                                            ' "7.5", and 7.5 / 100 saves 0.075.
                                                            f.txtTaxRate.Text = "7.5 %"
                                                            f.chkLargePrint.Checked = True
                                                            f.btnOk.PerformClick()
                                                        End Sub)
                                          End Sub)
                 Assert.Equal(DialogResult.OK, frm.ShowDialog())
                 frm.Dispose()
             End Sub)
        Assert.Equal(New String() {"The Tax Rate must be a number"}, messages.ToArray())
        ' The rate is compared to 6 decimals because the value is a Double written as text and
        ' read back.
        Assert.Equal(0.075, CDbl(objOptions.GetOption("TaxRate")), 6)
        Assert.Equal("True", objOptions.GetOption("LargePrint"))
        OnUi(Sub()
                 Dim frm As New frmOptions
                 ' A fresh dialog reads back the saved fraction and shows it again as a percent.
                 Assert.Equal(Format(0.075, "Percent"), frm.txtTaxRate.Text)
                 Assert.True(frm.chkLargePrint.Checked)
                 frm.Dispose()
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 29, Enter Registration Number: a wrong number is refused, the dialog stays open, and no
    ''' number is stored; the program stays in demo mode.
    ''' </summary>
    <Fact>
    Public Sub Register_RefusesAWrongNumber()
        Dim messages As New List(Of String)
        Dim result As DialogResult

        OnUi(Sub()
                 Dim frm As New FrmRegister
                 WhenShown(Of FrmRegister)(Sub(f)
                                               ' These three parts are a number that Validate
                                               ' refuses, so SaveToFile must not run.
                                               f.txtRegNum1.Text = "ABC"
                                               f.txtRegNum2.Text = "12345"
                                               f.txtRegNum3.Text = "XYZ"
                                               AnswerMessage("OK", messages)
                                               f.btnOk.PerformClick()
                                               ' Cancel is clicked only after the single refusal
                                               ' message, while the dialog is still open.
                                               WhenShown(Function(open) open Is f AndAlso messages.Count = 1, Sub(open) f.btnCancel.PerformClick())
                                           End Sub)
                 result = frm.ShowDialog()
                 frm.Dispose()
             End Sub)
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal(New String() {"The registration number is not valid."}, messages.ToArray())
        ' The data folder must have no Options.txt afterwards, and ValidateSaved must find no
        ' saved number.
        Assert.False(File.Exists(Path.Combine(DataDirectory, "Options.txt")))
        Assert.False(New CRegistration().ValidateSaved())
        Assert.True(g_blnIsDemo)
    End Sub

    ''' <summary>
    ''' Job 1, the demo splash: Continue stays disabled until the countdown reaches 0; Register
    ''' closes it at once with the seconds left.
    ''' </summary>
    <Fact>
    Public Sub DemoSplash_ContinueOnlyAfterCountdown_RegisterLeavesTheRest()
        OnUi(Sub()
                 Dim splash As New FrmDemoSplash
                 ' The count is set before ShowDialog because Load reads it to decide whether to
                 ' start the timer.
                 splash.intCountDown = 2
                 Dim started As Date = Now
                 Dim wasEnabledAtStart As Boolean = True
                 WhenShown(Of FrmDemoSplash)(Sub(f)
                                                 ' ShowCountDown in Load sets Continue to
                                                 ' intCountDown <= 0, so at 2 the button starts
                                                 ' disabled.
                                                 wasEnabledAtStart = f.btnContinue.Enabled
                                                 ' Continue is clicked as soon as it is enabled,
                                                 ' which happens on the tick that brings the count to
                                                 ' 0.
                                                 WhenShown(Function(open) open Is f AndAlso f.btnContinue.Enabled, Sub(open) f.btnContinue.PerformClick())
                                             End Sub)
                 Assert.Equal(DialogResult.OK, splash.ShowDialog())
                 Assert.False(wasEnabledAtStart)
                 Assert.Equal(0, splash.intCountDown)
                 ' Two ticks must pass before Continue is enabled; the test requires at least 1.5
                 ' seconds, which allows for timer slack.
                 Assert.True((Now - started).TotalSeconds >= 1.5)
                 splash.Dispose()

                 Dim again As New FrmDemoSplash
                 again.intCountDown = 10
                 WhenShown(Of FrmDemoSplash)(Sub(f) f.btnRegister.PerformClick())
                 Assert.Equal(DialogResult.Cancel, again.ShowDialog())
                 ' Register closes the form at once, so at most one tick can have run: the count
                 ' is 10 or 9.
                 Assert.InRange(again.intCountDown, 9, 10)
                 again.Dispose()
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 28, Report > Statistics: the dates start at the store's oldest and newest lists, or
    ''' today without lists.
    ''' </summary>
    <Fact>
    Public Sub StatisticsDates_SpanTheStoresLists_OrToday()
        Dim lngDeptID As Long
        Dim objStore As CStore = NewStore("Corner", lngDeptID)
        ' The lists are created out of date order, so the begin and end dates depend on
        ' objGetStoreLists returning them oldest first.
        NewList(objStore, "B", #4/2/2026#, 0.08)
        NewList(objStore, "A", #1/15/2026#, 0.08)
        NewList(objStore, "C", #3/9/2026#, 0.08)

        OnUi(Sub()
                 Dim frm As New FrmDateSelection(objStore.lngID, objFileListItems, objFileStoreItems)
                 ' Only the date part is compared, leaving out any time of day the picker's Value
                 ' carries.
                 Assert.Equal(#1/15/2026#, frm.dtpBeginDate.Value.Date)
                 Assert.Equal(#4/2/2026#, frm.dtpEndDate.Value.Date)
                 frm.Dispose()
                 ' A new store has no lists, so both pickers fall back to Today.
                 Dim frmEmpty As New FrmDateSelection(NewStore("Empty", lngDeptID).lngID, objFileListItems, objFileStoreItems)
                 Assert.Equal(Today, frmEmpty.dtpBeginDate.Value.Date)
                 Assert.Equal(Today, frmEmpty.dtpEndDate.Value.Date)
                 frmEmpty.Dispose()
             End Sub)
    End Sub

    ''' <summary>Job 31, Help > About: the link reaches the browser, through xdg-open, as a web address.</summary>
    <Fact>
    Public Sub About_LinkOpensTheWebSiteInTheBrowser()
        ' The recording command echoes its first argument, which is the address the link handler
        ' passes to the browser.
        Dim browser As String = RecordingCommand("browser", "echo ""$1""")
        Dim oldBrowser As String = Environment.GetEnvironmentVariable("BROWSER")
        Environment.SetEnvironmentVariable("BROWSER", browser)
        Try
            OnUi(Sub()
                     Dim frm As New FrmAbout
                     CallPrivate(frm, "LinkLabel1_LinkClicked", frm.LinkLabel1, New LinkLabelLinkClickedEventArgs(frm.LinkLabel1.Links(0)))
                     frm.Dispose()
                 End Sub)
        Finally
            ' The previous BROWSER value is restored in Finally, so a failed assertion cannot
            ' leave the recorder in place for later tests.
            Environment.SetEnvironmentVariable("BROWSER", oldBrowser)
        End Try
        ' The browser runs as a separate process, so the test waits for its record after the form
        ' is gone.
        Assert.Equal("http://www.devstudio.example", WaitForRecord(browser))
    End Sub

End Class
