''' <summary>
''' One main window, opened on an empty Data folder, for the tests whose jobs live in the form.
''' </summary>
Public Class MainWindowFixture
    Implements IDisposable

    ''' <summary>
    ''' Every test in MainWindowTests shares this window, so data and undo state carry over from one
    ''' test to the next; this is why each test begins with Store &gt; New.
    ''' </summary>
    Public ReadOnly Window As FrmGroceryList

    Public Sub New()
        ' The data is reset before the window opens, so the window starts on an empty Data folder.
        ResetData()
        ' g_blnIsDemo is a module field, so its value lasts across test classes in one process; it
        ' is set back to True because the demo-limit test depends on demo mode.
        g_blnIsDemo = True
        Window = OpenMainWindow()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is closed on the UI thread that owns it.
        OnUi(Sub() Window.Close())
    End Sub
End Class

''' <summary>
''' Jobs run through the main window's menus, buttons and handlers. Each test starts with Store >
''' New, so it works on a store and list of its own.
''' </summary>
Public Class MainWindowTests
    Implements IClassFixture(Of MainWindowFixture)

    ''' <summary>
    ''' w holds the fixture's shared main window.
    ''' </summary>
    Private ReadOnly w As FrmGroceryList

    Public Sub New(ByVal fixture As MainWindowFixture)
        w = fixture.Window
    End Sub

    ''' <summary>Store > New, on the UI thread; returns the new store's department.</summary>
    Private Function FreshStore() As Long
        w.MiStoreNew.PerformClick()
        ' The new store's only department is at index 1 of cboDepts; the all-departments entry,
        ' selected elsewhere by value -1, comes before it.
        Return CType(w.cboDepts.Items(1), CDepartment).lngID
    End Function

    Private Function AddStoreItem(ByVal strName As String, ByVal decPrice As Decimal, ByVal lngDeptID As Long, Optional ByVal blnSoldByWeight As Boolean = False) As Long
        ' The item goes straight into the store; FillStoreItemsDept then rebuilds the item view
        ' for the selected department, so that StoreItemsSelectItem can find the new row.
        Dim lngItemID As Long = w.objCurrentStore.AddItem(strName, decPrice, lngDeptID, "Each", blnSoldByWeight)
        w.FillStoreItemsDept(w.cboDepts.SelectedValue)
        Return lngItemID
    End Function

    Private Function AddToList(ByVal lngItemID As Long) As Long
        ' The store row must be selected before Add to List, which adds the selected item.
        w.StoreItemsSelectItem(lngItemID)
        w.btnAddToList.PerformClick()
        ' The list item ID differs from the store item ID, so it is looked up through the store
        ' item.
        Return w.objCurrentList.lngGetStoreItemListItemID(lngItemID)
    End Function

    ''' <summary>Store > Open, choosing that store in FrmLoadStore.</summary>
    Private Sub OpenStore(ByVal lngStoreID As Long)
        ' The choice is made by ID through ValueMember, before the menu click opens the dialog
        ' modally.
        WhenShown(Of FrmLoadStore)(Sub(f)
                                       f.cboStores.SelectedValue = lngStoreID
                                       f.btnOk.PerformClick()
                                   End Sub)
        w.miStoreOpen.PerformClick()
    End Sub

    ''' <summary>List > Open, choosing that list in FrmLoadList.</summary>
    Private Sub OpenList(ByVal lngListID As Long)
        WhenShown(Of FrmLoadList)(Sub(f)
                                      f.cboLists.SelectedValue = lngListID
                                      f.btnOk.PerformClick()
                                  End Sub)
        w.miListOpen.PerformClick()
    End Sub

    Private Function ShownItems(ByVal view As ListView, ByVal intColumn As Integer) As String()
        ' Returns one column's text for each row, in display order; in the list view, column 1 is
        ' the name, 2 the quantity and 3 the unit.
        Return view.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(intColumn).Text).ToArray()
    End Function

    Private Function Quantity(ByVal lngListItemID As Long) As Double
        ' The quantity is read from the list object rather than from the view's text.
        Return w.objCurrentList.objGetItem2(lngListItemID).dblQuantity
    End Function

    ''' <summary>Job 3, Store > New: a store with its department and list.</summary>
    <Fact>
    Public Sub StoreNew_CreatesStoreWithDepartmentAndList()
        OnUi(Sub()
                 Dim lngOldStoreID As Long = w.objCurrentStore.lngID
                 FreshStore()
                 ' Store > New must switch to a store that did not exist before.
                 Assert.NotEqual(lngOldStoreID, w.objCurrentStore.lngID)
                 Assert.Equal("New Store", w.txtStoreName.Text)
                 Assert.Equal("New Department", CType(w.cboDepts.Items(1), CDepartment).strName)
                 Assert.Equal("New List", w.txtListName.Text)
                 ' The new store has exactly one list saved, the one now open.
                 Assert.Equal(New Long() {w.objCurrentList.lngID}, New CFileLists().a_GetStoreListIDs(w.objCurrentStore.lngID))
             End Sub)
    End Sub

    ''' <summary>Job 4, Store > Open: the chosen store and its newest list are loaded.</summary>
    <Fact>
    Public Sub StoreOpen_LoadsTheChosenStoreAndItsList()
        OnUi(Sub()
                 FreshStore()
                 w.objCurrentStore.strName = "Alpha Open"
                 ' The name is saved so that Store > Open reloads it from the file rather than
                 ' from memory.
                 w.objCurrentStore.Save()
                 Dim lngAlphaID As Long = w.objCurrentStore.lngID
                 FreshStore()
                 OpenStore(lngAlphaID)
                 Assert.Equal(lngAlphaID, w.objCurrentStore.lngID)
                 Assert.Equal("Alpha Open", w.txtStoreName.Text)
                 ' Opening a store also opens one of its lists.
                 Assert.Equal(lngAlphaID, w.objCurrentList.lngStoreID)
             End Sub)
    End Sub

    ''' <summary>Job 5, Store > Delete: the store goes with its lists, after confirmation.</summary>
    <Fact>
    Public Sub StoreDelete_RemovesStoreAndItsListsAfterConfirmation()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngStoreID As Long = w.objCurrentStore.lngID
                 Dim lngListID As Long = w.objCurrentList.lngID
                 ' The store gets an item that is also in a list, so the delete has to remove list
                 ' items, store items and departments as well.
                 AddToList(AddStoreItem("Doomed", 1D, lngDeptID))
                 ' Cancel is preset for the confirmation, so the first delete must leave the
                 ' current store in place.
                 AnswerMessage("Cancel")
                 w.MiStoreDelete.PerformClick()
                 Assert.Equal(lngStoreID, w.objCurrentStore.lngID)
                 AnswerMessage("OK")
                 w.MiStoreDelete.PerformClick()
                 Assert.NotEqual(lngStoreID, w.objCurrentStore.lngID)
                 Assert.False(New CSavedStores(w.objFileStoreItems).Exists(lngStoreID))
                 ' Each lookup returns Nothing once a store, list or department has no IDs left,
                 ' rather than an empty array.
                 Assert.Null(New CFileLists().a_GetStoreListIDs(lngStoreID))
                 Assert.Null(w.objFileListItems.a_GetListItemIDs(lngListID))
                 Assert.Null(w.objFileStoreItems.a_GetStoreItemIDs(lngStoreID))
                 Assert.Null(New CFileDepartments().a_GetDepartmentIDs(lngStoreID))
             End Sub)
    End Sub

    ''' <summary>Job 6, the store name box: commas are dropped, typed or pasted; leaving the box saves the name.</summary>
    <Fact>
    Public Sub StoreName_DropsCommasAndSavesOnLeave()
        OnUi(Sub()
                 FreshStore()
                 Dim comma As New KeyPressEventArgs(","c)
                 ' The KeyPress handler drops typed commas.
                 CallPrivate(w, "txtStoreName_KeyPress", w.txtStoreName, comma)
                 Assert.True(comma.Handled)
                 ' Setting Text directly bypasses KeyPress, like a paste does, so the Leave
                 ' handler itself must strip the comma: "Corner, Market" is saved as "Corner
                 ' Market".
                 w.txtStoreName.Text = "Corner, Market"
                 CallPrivate(w, "txtStoreName_Leave", w.txtStoreName, EventArgs.Empty)
                 Dim objStore As New CStore(w.objFileStoreItems)
                 ' A separate CStore loaded from the file shows that the name was saved, not only
                 ' shown.
                 objStore.Load(w.objCurrentStore.lngID)
                 Assert.Equal("Corner Market", objStore.strName)
             End Sub)
    End Sub

    ''' <summary>Job 7, Store > Add Item: a price that is not a number is refused.</summary>
    <Fact>
    Public Sub StoreAddItem_RefusesABadPrice_ThenAddsTheItem()
        Dim messages As New List(Of String)
        OnUi(Sub()
                 FreshStore()
                 WhenShown(Of FrmAddEditStoreItem)(Sub(f)
                                                       f.txtName.Text = "Butter"
                                                       ' "cheap" is not a valid price, so OK shows the
                                                       ' message and the dialog stays open for the second
                                                       ' try.
                                                       f.txtPrice.Text = "cheap"
                                                       AnswerMessage("OK", messages)
                                                       f.btnOk.PerformClick()
                                                       WhenShown(Function(open) open Is f AndAlso messages.Count = 1,
                                                                 Sub(open)
                                                                     f.txtPrice.Text = "3.25"
                                                                     f.btnOk.PerformClick()
                                                                 End Sub)
                                                   End Sub)
                 w.miStoreAddItem.PerformClick()
                 Assert.Equal(New String() {"The price is not a valid amount"}, messages.ToArray())
                 Assert.Equal(New String() {"Butter"}, ShownItems(w.lvwStoreItems, 0))
                 Dim objItem As CItem = w.objCurrentStore.objGetAllItems().Item(0)
                 Assert.Equal(3.25D, objItem.decPrice)
                 ' The item is given the department at index 1, the new store's only department.
                 Assert.Equal(CType(w.cboDepts.Items(1), CDepartment).lngID, objItem.lngDeptID)
             End Sub)
    End Sub

    ''' <summary>Job 8, Store > Edit Item: the store item changes, and the list price with it.</summary>
    <Fact>
    Public Sub StoreEditItem_UpdatesStoreItemAndListPrice()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngItemID As Long = AddStoreItem("Cheese", 4D, lngDeptID)
                 Dim lngListItemID As Long = AddToList(lngItemID)
                 w.StoreItemsSelectItem(lngItemID)
                 WhenShown(Of FrmAddEditStoreItem)(Sub(f)
                                                       Assert.Equal("Cheese", f.txtName.Text)
                                                       f.txtName.Text = "Cheddar"
                                                       f.txtPrice.Text = "5"
                                                       ' The new price is 5, entered as "5" without a
                                                       ' decimal point.
                                                       f.btnOk.PerformClick()
                                                   End Sub)
                 w.miStoreEditItem.PerformClick()
                 Assert.Equal(New String() {"Cheddar"}, ShownItems(w.lvwStoreItems, 0))
                 ' Editing the store item also updates the price of its list item, and the totals
                 ' follow: 5 × quantity 1 gives a subtotal of 5.
                 Assert.Equal(5D, w.objCurrentList.objGetItem2(lngListItemID).decPrice)
                 Assert.Equal(New String() {"Cheddar"}, ShownItems(w.lvwListItems, 1))
                 Assert.Equal(Format(5D, "Currency"), w.txtSubTotal.Text)
             End Sub)
    End Sub

    ''' <summary>Job 9, Store > Delete Item: the item is hidden, and " All" counts what is left, in a label high enough to show it.</summary>
    <Fact>
    Public Sub StoreDeleteItem_HidesTheItem()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngKeepID As Long = AddStoreItem("Keep", 1D, lngDeptID)
                 Dim lngGoneID As Long = AddStoreItem("Gone", 1D, lngDeptID)
                 w.StoreItemsSelectItem(lngGoneID)
                 w.miStoreDeleteItem.PerformClick()
                 Assert.Equal(New String() {"Keep"}, ShownItems(w.lvwStoreItems, 0))
                 ' A key-up in the search box, here with an empty search, refreshes the count
                 ' label.
                 CallPrivate(w, "txtSearchBox_KeyUp", w.txtSearchBox, New KeyEventArgs(Keys.K))
                 ' The label counts only shown items: one of one, since the deleted item is
                 ' hidden.
                 Assert.Equal("Showing 1 of 1 items", w.lblStoreShowing.Text)
                 ' The label must be at least as tall as its text needs.
                 Assert.True(w.lblStoreShowing.Height >= w.lblStoreShowing.PreferredHeight, "the label is lower than its text")
                 Assert.Equal(New Long() {lngKeepID}, w.objFileStoreItems.a_GetStoreItemIDsShown(w.objCurrentStore.lngID))
                 ' The deleted item is hidden rather than removed: the store still holds two item
                 ' IDs while only one is shown.
                 Assert.Equal(2, w.objFileStoreItems.a_GetStoreItemIDs(w.objCurrentStore.lngID).Length)
             End Sub)
    End Sub

    ''' <summary>Jobs 11 and 12: the department combo filters the items; the search box filters them as typed.</summary>
    <Fact>
    Public Sub DepartmentComboAndSearch_FilterTheStoreItems()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngBakeryID As Long = w.objCurrentStore.AddDepartment("Bakery", 0)
                 AddStoreItem("Milk", 1D, lngDeptID)
                 AddStoreItem("Buttermilk", 2D, lngDeptID)
                 AddStoreItem("Bagel", 1D, lngBakeryID)
                 ' FillDepartments is called again so that the combo lists Bakery, which was added
                 ' straight to the store.
                 CallPrivate(w, "FillDepartments")
                 w.cboDepts.SelectedValue = lngBakeryID
                 Assert.Equal(New String() {"Bagel"}, ShownItems(w.lvwStoreItems, 0))
                 ' The value -1 selects all departments, and the items then appear sorted by name.
                 w.cboDepts.SelectedValue = -1L
                 Assert.Equal(New String() {"Bagel", "Buttermilk", "Milk"}, ShownItems(w.lvwStoreItems, 0))

                 ' The upper-case search still matches "Milk" and "Buttermilk", so the match
                 ' ignores case and may fall anywhere inside the name.
                 w.txtSearchBox.Text = "MILK"
                 CallPrivate(w, "txtSearchBox_KeyUp", w.txtSearchBox, New KeyEventArgs(Keys.K))
                 Assert.Equal(New String() {"Buttermilk", "Milk"}, ShownItems(w.lvwStoreItems, 0))
                 ' Down in the search box moves the selection to the first matching row.
                 CallPrivate(w, "txtSearchBox_KeyDown", w.txtSearchBox, New KeyEventArgs(Keys.Down))
                 Assert.Equal("Buttermilk", w.lvwStoreItems.SelectedItems(0).Text)
                 w.btnClearSearch.PerformClick()
                 Assert.Equal(String.Empty, w.txtSearchBox.Text)
                 ' Clear Search empties the box and shows all three items again.
                 Assert.Equal(3, w.lvwStoreItems.Items.Count)
             End Sub)
    End Sub

    ''' <summary>Job 15, List > New: the TaxRate option, else 8 %.</summary>
    <Fact>
    Public Sub ListNew_TakesTheTaxRateOption()
        OnUi(Sub()
                 FreshStore()
                 Dim lngOldListID As Long = w.objCurrentList.lngID
                 ' With no TaxRate option saved, the new store's list uses 8 %.
                 Assert.Equal(Format(0.08, "Percent"), w.txtTaxRate.Text)
                 Dim objOptions As New COptions
                 ' The option is saved as the text of 0.0625, which List > New reads for the next
                 ' list.
                 objOptions.SaveOption("TaxRate", CStr(0.0625))
                 Try
                     w.miListNew.PerformClick()
                 Finally
                     ' The option is deleted in Finally because the data folder and window are
                     ' shared: a left-over rate would change the 8 % expected by the other tests.
                     Call New CFileOptions().Delete("TaxRate")
                 End Try
                 Assert.NotEqual(lngOldListID, w.objCurrentList.lngID)
                 Assert.Equal("New List", w.txtListName.Text)
                 Assert.Equal(Format(0.0625, "Percent"), w.txtTaxRate.Text)
                 Dim objList As New CList(w.objFileListItems, w.objFileStoreItems)
                 ' The list is reloaded from the file, which shows that the rate and today's date
                 ' were saved.
                 objList.Load(w.objCurrentList.lngID)
                 Assert.Equal(0.0625, objList.dblTaxRate)
                 Assert.Equal(Today, objList.datDate)
             End Sub)
    End Sub

    ''' <summary>Job 16, List > Open: the chosen list is loaded with its items.</summary>
    <Fact>
    Public Sub ListOpen_LoadsTheChosenList()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngFirstListID As Long = w.objCurrentList.lngID
                 AddToList(AddStoreItem("Eggs", 2D, lngDeptID))
                 ' A second list becomes current, so the open that follows has to switch back.
                 w.miListNew.PerformClick()
                 OpenList(lngFirstListID)
                 Assert.Equal(lngFirstListID, w.objCurrentList.lngID)
                 Assert.Equal(New String() {"Eggs"}, ShownItems(w.lvwListItems, 1))
                 ' The one item, Eggs, is counted again after the reload.
                 Assert.Equal("1", w.txtItems.Text)
             End Sub)
    End Sub

    ''' <summary>Job 17, List > Delete: the list and its items go; the store's other list opens.</summary>
    <Fact>
    Public Sub ListDelete_RemovesTheListAndOpensAnother()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngKeptListID As Long = w.objCurrentList.lngID
                 w.miListNew.PerformClick()
                 Dim lngDoomedListID As Long = w.objCurrentList.lngID
                 AddToList(AddStoreItem("Jam", 2D, lngDeptID))
                 ' OK confirms the delete; the store's remaining list then becomes current.
                 AnswerMessage("OK")
                 w.miListDelete.PerformClick()
                 Assert.Equal(lngKeptListID, w.objCurrentList.lngID)
                 Assert.Equal(New Long() {lngKeptListID}, New CFileLists().a_GetStoreListIDs(w.objCurrentStore.lngID))
                 ' The deleted list's items are gone as well, so the lookup returns Nothing.
                 Assert.Null(w.objFileListItems.a_GetListItemIDs(lngDoomedListID))
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 18, the list's name, date and tax rate boxes: each is saved; a tax rate that is not a
    ''' number is refused.
    ''' </summary>
    <Fact>
    Public Sub ListBoxes_SaveNameDateAndTaxRate_RefuseANonNumericRate()
        Dim messages As New List(Of String)
        OnUi(Sub()
                 FreshStore()
                 w.txtListName.Text = "Party"
                 ' Leaving the name box saves the name.
                 CallPrivate(w, "txtListName_Leave", w.txtListName, EventArgs.Empty)
                 ' Setting the date is enough to save it; no handler is called by the test.
                 w.dtpListDate.Value = #7/4/2026#

                 w.txtTaxRate.Text = "lots"
                 Dim refused As New System.ComponentModel.CancelEventArgs
                 AnswerMessage("OK", messages)
                 ' Validating sets Cancel for "lots", which keeps focus in the box, and shows the
                 ' message once.
                 CallPrivate(w, "txtTaxRate_Validating", w.txtTaxRate, refused)
                 Assert.True(refused.Cancel)
                 Assert.Equal(New String() {"The Tax Rate must be a number"}, messages.ToArray())

                 w.txtTaxRate.Text = "6.5%"
                 Dim accepted As New System.ComponentModel.CancelEventArgs
                 ' "6.5%" passes Validating once the "%" is stripped; Validated then saves 0.065
                 ' and shows it again as a percent.
                 CallPrivate(w, "txtTaxRate_Validating", w.txtTaxRate, accepted)
                 Assert.False(accepted.Cancel)
                 CallPrivate(w, "txtTaxRate_Validated", w.txtTaxRate, EventArgs.Empty)
                 Assert.Equal(Format(0.065, "Percent"), w.txtTaxRate.Text)

                 Dim objList As New CList(w.objFileListItems, w.objFileStoreItems)
                 objList.Load(w.objCurrentList.lngID)
                 Assert.Equal("Party", objList.strName)
                 Assert.Equal(#7/4/2026#, objList.datDate)
                 Assert.Equal(0.065, objList.dblTaxRate, 6)
             End Sub)
    End Sub

    ''' <summary>
    ''' Jobs 19 and 23, Add to list: the item joins at quantity 1 and the totals follow; an item
    ''' already in the list is selected instead of added twice.
    ''' </summary>
    <Fact>
    Public Sub AddToList_AddsOnceAndUpdatesTotals()
        Dim messages As New List(Of String)
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngMilkID As Long = AddStoreItem("Milk", 2.5D, lngDeptID)
                 Dim lngListItemID As Long = AddToList(lngMilkID)
                 ' A new list item starts at quantity 1.
                 Assert.Equal(1.0, Quantity(lngListItemID))
                 Assert.Equal(Format(2.5D, "Currency"), w.txtSubTotal.Text)
                 ' 2.50 at the default rate of 0.08 gives 0.20 tax and a total of 2.70.
                 Assert.Equal(Format(0.2D, "Currency"), w.txtTax.Text)
                 Assert.Equal(Format(2.7D, "Currency"), w.txtTotal.Text)
                 Assert.Equal("1", w.txtItems.Text)

                 Dim lngBreadID As Long = AddStoreItem("Bread", 1D, lngDeptID)
                 AddToList(lngBreadID)
                 AnswerMessage("OK", messages)
                 ' Milk is already in the list, so the button shows the message and selects Milk's
                 ' row instead of adding a second one.
                 AddToList(lngMilkID)
                 Assert.Equal(New String() {"That item is already in the list"}, messages.ToArray())
                 Assert.Equal(New String() {"Bread", "Milk"}, ShownItems(w.lvwListItems, 1))
                 Assert.Equal("Milk", w.lvwListItems.SelectedItems(0).SubItems(1).Text)
                 ' The count stays at 2 because nothing was added.
                 Assert.Equal("2", w.txtItems.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 19's demo limit: a demo list takes no item past g_intDemoMaxListItems, and no quantity
    ''' step up either.
    ''' </summary>
    <Fact>
    Public Sub AddToList_DemoLimitStopsTheItemPastTheCap()
        Dim messages As New List(Of String)
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 ' 49 items are added straight through CList, leaving room for one more item under
                 ' the cap of 50.
                 For i As Integer = 1 To g_intDemoMaxListItems - 1
                     w.objCurrentList.AddItem(w.objCurrentStore.AddItem("Filler " & i, 1D, lngDeptID, "Each", False), 1D, 1)
                 Next
                 ' The 50th item, added through the button, is allowed and reaches the cap.
                 Dim lngLastListItemID As Long = AddToList(AddStoreItem("Last", 1D, lngDeptID))
                 Assert.Equal(CLng(g_intDemoMaxListItems), w.objCurrentList.lngItemCount)

                 AnswerMessage("OK", messages)
                 ' The 51st item is refused with the demo message.
                 AddToList(AddStoreItem("Over", 1D, lngDeptID))
                 AnswerMessage("OK", messages)
                 w.ListItemsSelectItem(lngLastListItemID)
                 ' Raising Last to quantity 2 would make the count 51, since counted items add
                 ' their quantity, so the step up is refused as well.
                 w.HandleListIncrementQuantity()
                 Assert.Equal(2, messages.Count)
                 Assert.All(messages, Sub(m) Assert.Equal("Demo Version: No more than 50 items can be added to a list.", m))
                 Assert.Equal(CLng(g_intDemoMaxListItems), w.objCurrentList.lngItemCount)
                 ' After both refusals, the count is still 50 and Last is still at 1.
                 Assert.Equal(1.0, Quantity(lngLastListItemID))
             End Sub)
    End Sub

    ''' <summary>Job 20, List > Edit Item: the store item behind the row is edited; the row follows.</summary>
    <Fact>
    Public Sub ListEditItem_EditsTheStoreItemBehindTheRow()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngItemID As Long = AddStoreItem("Tea", 3D, lngDeptID)
                 Dim lngListItemID As Long = AddToList(lngItemID)
                 w.ListItemsSelectItem(lngListItemID)
                 WhenShown(Of FrmAddEditStoreItem)(Sub(f)
                                                       f.txtName.Text = "Green Tea"
                                                       f.txtUnit.Text = "Box"
                                                       f.btnOk.PerformClick()
                                                   End Sub)
                 ' Edit Item on a list row opens the store item behind it, and the row is redrawn
                 ' with the new name and unit.
                 w.miListEditItem.PerformClick()
                 Assert.Equal("Green Tea", w.objCurrentStore.objGetItem2(lngItemID).strName)
                 Assert.Equal(New String() {"Green Tea"}, ShownItems(w.lvwListItems, 1))
                 Assert.Equal(New String() {"Box"}, ShownItems(w.lvwListItems, 3))
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 21, quantity steps: 1 for counted items, 0.5 for items sold by weight, never below one
    ''' step.
    ''' </summary>
    <Fact>
    Public Sub Quantity_StepsByOneOrHalf_NeverBelowOneStep()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngApplesID As Long = AddToList(AddStoreItem("Apples", 2D, lngDeptID, True))
                 Dim lngCansID As Long = AddToList(AddStoreItem("Cans", 1D, lngDeptID))

                 w.ListItemsSelectItem(lngApplesID)
                 w.miListIncItemQuantity.PerformClick()
                 ' Items sold by weight step by 0.5: 1 goes up to 1.5.
                 Assert.Equal(1.5, Quantity(lngApplesID))
                 w.miListDecItemQuantity.PerformClick()
                 w.miListDecItemQuantity.PerformClick()
                 w.miListDecItemQuantity.PerformClick()
                 ' Three steps down go 1.5, 1.0, 0.5 and then stay at 0.5, the lowest step.
                 Assert.Equal(0.5, Quantity(lngApplesID))

                 w.ListItemsSelectItem(lngCansID)
                 w.miListIncItemQuantity.PerformClick()
                 w.miListIncItemQuantity.PerformClick()
                 Assert.Equal(3.0, Quantity(lngCansID))
                 ' Counted items step by 1; the quantity column shows "3".
                 Assert.Equal("3", w.lvwListItems.SelectedItems(0).SubItems(2).Text)
                 w.miListDecItemQuantity.PerformClick()
                 w.miListDecItemQuantity.PerformClick()
                 w.miListDecItemQuantity.PerformClick()
                 ' Three steps down go 3, 2, 1 and then stay at 1.
                 Assert.Equal(1.0, Quantity(lngCansID))
                 ' One item sold by weight counts 1 whatever its weight.
                 Assert.Equal("2", w.txtItems.Text)
             End Sub)
    End Sub

    ''' <summary>Job 22, List > Delete Item: the row and its list item go.</summary>
    <Fact>
    Public Sub ListDeleteItem_RemovesTheRow()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngKeepID As Long = AddToList(AddStoreItem("Keep", 1D, lngDeptID))
                 Dim lngGoneID As Long = AddToList(AddStoreItem("Gone", 2D, lngDeptID))
                 w.ListItemsSelectItem(lngGoneID)
                 w.miListDeleteItem.PerformClick()
                 Assert.Equal(New String() {"Keep"}, ShownItems(w.lvwListItems, 1))
                 Assert.Equal(New Long() {lngKeepID}, w.objFileListItems.a_GetListItemIDs(w.objCurrentList.lngID))
                 ' With Gone (2) removed, the subtotal is Keep's 1.
                 Assert.Equal(Format(1D, "Currency"), w.txtSubTotal.Text)
             End Sub)
    End Sub

    ''' <summary>Job 24, List > Print Preview: the list report opens in the preview dialog.</summary>
    <Fact>
    Public Sub PrintPreview_ShowsTheListReport()
        Dim previewed As PrintPreviewDialog = Nothing
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 AddToList(AddStoreItem("Soup", 1D, lngDeptID))
                 WhenShown(Of PrintPreviewDialog)(Sub(f)
                                                      ' The dialog is captured and then closed, so that
                                                      ' the preview call can return.
                                                      previewed = f
                                                      f.Close()
                                                  End Sub)
                 w.miListPrintPreview.PerformClick()
             End Sub)
        Assert.NotNull(previewed)
        ' The preview must have been given a document to show.
        Assert.NotNull(previewed.Document)
    End Sub

    ''' <summary>Job 26, Edit > Undo of the store item actions: add, edit and delete.</summary>
    <Fact>
    Public Sub Undo_StoreItemAddEditAndDelete()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 WhenShown(Of FrmAddEditStoreItem)(Sub(f)
                                                       f.txtName.Text = "Oops"
                                                       f.txtPrice.Text = "1"
                                                       f.btnOk.PerformClick()
                                                   End Sub)
                 w.miStoreAddItem.PerformClick()
                 Assert.Equal(1, w.objCurrentStore.objGetAllItems().Count)
                 w.miUndo.PerformClick()
                 Assert.Equal(0, w.objCurrentStore.objGetAllItems().Count)
                 ' Undoing an add removes the item from the store and from the view.
                 Assert.Equal(0, w.lvwStoreItems.Items.Count)
                 ' Undo is disabled after this, even though Store > New came before the add, so
                 ' only the latest action can be undone.
                 Assert.False(w.miUndo.Enabled)

                 Dim lngItemID As Long = AddStoreItem("Rice", 2D, lngDeptID)
                 w.StoreItemsSelectItem(lngItemID)
                 WhenShown(Of FrmAddEditStoreItem)(Sub(f)
                                                       f.txtName.Text = "Brown Rice"
                                                       f.txtPrice.Text = "4"
                                                       f.btnOk.PerformClick()
                                                   End Sub)
                 w.miStoreEditItem.PerformClick()
                 w.miUndo.PerformClick()
                 Dim objItem As CItem = w.objCurrentStore.objGetItem2(lngItemID)
                 ' Undoing the edit restores both the old name and the old price.
                 Assert.Equal("Rice", objItem.strName)
                 Assert.Equal(2D, objItem.decPrice)
                 Assert.Equal(New String() {"Rice"}, ShownItems(w.lvwStoreItems, 0))

                 w.StoreItemsSelectItem(lngItemID)
                 w.miStoreDeleteItem.PerformClick()
                 Assert.Equal(0, w.lvwStoreItems.Items.Count)
                 w.miUndo.PerformClick()
                 Assert.Equal(New String() {"Rice"}, ShownItems(w.lvwStoreItems, 0))
                 ' Undoing the delete shows the same item ID again.
                 Assert.Equal(New Long() {lngItemID}, w.objFileStoreItems.a_GetStoreItemIDsShown(w.objCurrentStore.lngID))
             End Sub)
    End Sub

    ''' <summary>Job 26, Edit > Undo of Store > New and Store > Open.</summary>
    <Fact>
    Public Sub Undo_StoreNewAndStoreOpen()
        OnUi(Sub()
                 FreshStore()
                 Dim lngFirstID As Long = w.objCurrentStore.lngID
                 Dim lngFirstListID As Long = w.objCurrentList.lngID
                 FreshStore()
                 Dim lngSecondID As Long = w.objCurrentStore.lngID
                 ' Undoing Store > New deletes the second store and goes back to the first store
                 ' and its list.
                 w.miUndo.PerformClick()
                 Assert.Equal(lngFirstID, w.objCurrentStore.lngID)
                 Assert.Equal(lngFirstListID, w.objCurrentList.lngID)
                 Assert.False(New CSavedStores(w.objFileStoreItems).Exists(lngSecondID))

                 ' Any store other than the first will do, since the shared folder holds stores
                 ' made by the other tests.
                 Dim lngOtherID As Long = New CSavedStores(w.objFileStoreItems).objGetStores().Cast(Of CStore).First(Function(s) s.lngID <> lngFirstID).lngID
                 OpenStore(lngOtherID)
                 Assert.Equal(lngOtherID, w.objCurrentStore.lngID)
                 w.miUndo.PerformClick()
                 ' Undoing Store > Open goes back to the store that was open before.
                 Assert.Equal(lngFirstID, w.objCurrentStore.lngID)
             End Sub)
    End Sub

    ''' <summary>Job 26, Edit > Undo of List > New and List > Open.</summary>
    <Fact>
    Public Sub Undo_ListNewAndListOpen()
        OnUi(Sub()
                 FreshStore()
                 Dim lngFirstListID As Long = w.objCurrentList.lngID
                 w.miListNew.PerformClick()
                 Dim lngSecondListID As Long = w.objCurrentList.lngID
                 w.miUndo.PerformClick()
                 Assert.Equal(lngFirstListID, w.objCurrentList.lngID)
                 ' Undoing List > New deletes that list, leaving the store with one list.
                 Assert.Equal(New Long() {lngFirstListID}, New CFileLists().a_GetStoreListIDs(w.objCurrentStore.lngID))

                 w.miListNew.PerformClick()
                 Dim lngThirdListID As Long = w.objCurrentList.lngID
                 OpenList(lngFirstListID)
                 Assert.Equal(lngFirstListID, w.objCurrentList.lngID)
                 w.miUndo.PerformClick()
                 ' Undoing List > Open goes back to the list that was open before it, the third
                 ' list.
                 Assert.Equal(lngThirdListID, w.objCurrentList.lngID)
             End Sub)
    End Sub

    ''' <summary>Job 26, Edit > Undo of the list item actions: add, quantity up and down, delete.</summary>
    <Fact>
    Public Sub Undo_ListItemAddQuantityAndDelete()
        OnUi(Sub()
                 Dim lngDeptID As Long = FreshStore()
                 Dim lngItemID As Long = AddStoreItem("Pears", 1.5D, lngDeptID)
                 AddToList(lngItemID)
                 w.miUndo.PerformClick()
                 ' Undoing the add takes the item out of the list and the view.
                 Assert.False(w.objCurrentList.blnIsInList(lngItemID))
                 Assert.Equal(0, w.lvwListItems.Items.Count)

                 Dim lngListItemID As Long = AddToList(lngItemID)
                 w.ListItemsSelectItem(lngListItemID)
                 w.miListIncItemQuantity.PerformClick()
                 w.miListIncItemQuantity.PerformClick()
                 w.miUndo.PerformClick()
                 ' Two steps up go 1 → 2 → 3; one undo goes back to 2.
                 Assert.Equal(2.0, Quantity(lngListItemID))
                 w.miListDecItemQuantity.PerformClick()
                 w.miUndo.PerformClick()
                 ' One step down goes 2 → 1; undo brings back 2.
                 Assert.Equal(2.0, Quantity(lngListItemID))

                 w.ListItemsSelectItem(lngListItemID)
                 w.miListDeleteItem.PerformClick()
                 Assert.False(w.objCurrentList.blnIsInList(lngItemID))
                 w.miUndo.PerformClick()
                 ' Undo adds the item back at quantity 1 and the store's price.
                 Dim lngBackID As Long = w.objCurrentList.lngGetStoreItemListItemID(lngItemID)
                 ' The item had quantity 2 before the delete, but it comes back at 1, under a list
                 ' item ID that must be looked up again.
                 Assert.Equal(1.0, Quantity(lngBackID))
                 Assert.Equal(New String() {"Pears"}, ShownItems(w.lvwListItems, 1))
                 Assert.Equal(Format(1.5D, "Currency"), w.txtSubTotal.Text)
             End Sub)
    End Sub

    ''' <summary>
    ''' Job 30, Help > Help Topics: Mono hands the help file to the program MONO_HELP_VIEWER names;
    ''' it gets the built GroceryList.chm beside the program.
    ''' </summary>
    <Fact>
    Public Sub HelpTopics_OpensTheBuiltChm()
        ' The recording viewer moves into the file's folder and echoes the absolute path, so a
        ' relative path from the program still names a real file.
        Dim viewer As String = RecordingCommand("viewer", "cd ""$(dirname ""$1"")"" 2>/dev/null; echo ""$(pwd)/$(basename ""$1"")""")
        Dim oldDirectory As String = Environment.CurrentDirectory
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        ' The start command runs the program from its own folder.
        Environment.CurrentDirectory = Path.GetDirectoryName(New Uri(GetType(FrmGroceryList).Assembly.CodeBase).LocalPath)
        Try
            OnUi(Sub() w.miContents.PerformClick())
        Finally
            ' The directory and variable are restored in Finally, so a failure cannot affect the
            ' other tests sharing the window.
            Environment.CurrentDirectory = oldDirectory
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
        Dim opened As String = WaitForRecord(viewer)
        Assert.Equal("GroceryList.chm", Path.GetFileName(opened))
        ' The file must begin with "ITSF", the signature of a compiled HTML Help file, which shows
        ' a real built help file was opened.
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(opened), 0, 4))
    End Sub

End Class
