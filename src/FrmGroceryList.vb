''' <summary>
''' Main window of a grocery-list program. It keeps one current store, with its departments and
''' items, and one current list of items taken from that store, and shows both in two list views.
''' The constructor opens the two item files that every CStore and CList it builds shares, creates
''' the undo recorder, and then loads a store before a list, because the list is chosen by the
''' store's ID. Toolbar buttons, menus, context menus and keys all route to the Handle and Prompt
''' methods. These change the store or list objects first, then refresh the views and totals, and
''' record the action with objUndo last, since any selection change in either list view records a
''' not-undoable entry. The search box filters the collection last loaded into the store items view,
''' and the two item files stay open until the form closes.
''' </summary>
Public Class FrmGroceryList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undo recorder built with a reference to this form. Each user action here ends by calling one
    ''' of its Save methods, either to record the step or to mark the undo point as not undoable.
    ''' </summary>
    Private objUndo As CUndo

    ''' <summary>
    ''' Replaced by a new object whenever a list is created or loaded. The date, name and tax rate
    ''' handlers save straight into whichever object is current when they fire.
    ''' </summary>
    Public objCurrentList As CList
    ''' <summary>
    ''' LoadExistingStore replaces this with a freshly loaded CStore each time a store is shown.
    ''' CreateNewStore also builds one when none exists yet.
    ''' </summary>
    Public objCurrentStore As CStore


    ''' <summary>
    ''' Opened once in the constructor and closed in FormClosing. The same instances are passed to
    ''' every CList, CStore, dialog and report this form creates.
    ''' </summary>
    Public objFileListItems As CFileListItems2
    Public objFileStoreItems As CFileStoreItems2

    ''' <summary>
    ''' Builds the form, opens the data files, loads the saved store and list, and checks
    ''' registration. The order of these steps matters, as the notes on each step explain.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The window is made visible before any data loads, so a message box raised while the
        ' store loads, such as the no-departments notice, appears over a visible main window.
        Me.Show()

        ' Both item files must be open before any store or list loads, because CStore and CList
        ' read through them.
        objFileListItems = New CFileListItems2
        objFileListItems.Open()

        objFileStoreItems = New CFileStoreItems2
        objFileStoreItems.Open()

        ' Built before the default store and list load. On an empty data set, CreateNewStore and
        ' CreateNewList run from those calls and already record undo entries.
        objUndo = New CUndo(Me)

        ' Store first: LoadDefaultList picks or creates a list using objCurrentStore.lngID.
        LoadDefaultStore()
        LoadDefaultList()

        ' g_blnIsDemo is a shared flag that also limits list sizes. A valid saved registration
        ' clears it and hides the register menu.
        If IsRegistered() Then
            g_blnIsDemo = False
            mnuRegister.Visible = False

        End If

        ' The splash is shown only while the demo flag is still set after the registration check.
        If g_blnIsDemo Then
            Me.Show()
            ShowSplash(15)
        End If

    End Sub
    Private Function IsRegistered() As Boolean

        ' Registration here depends only on what CRegistration reports for its saved state.
        Dim objRegistration As New CRegistration
        Return objRegistration.ValidateSaved()

    End Function

    ''' <summary>
    ''' Set while FillDepartments rebinds the department combo. It makes
    ''' cboDepts_SelectedIndexChanged ignore the events the rebinding fires, leaving the caller to
    ''' fill items for the department it wants.
    ''' </summary>
    Dim blnCancelCboDeptsChange As Boolean = False

    ''' <summary>
    ''' Store-wide item total shown as the N in "Showing X of N items". It is set only when all
    ''' departments are filled (ID -1), raised and lowered by the add and delete handlers, and
    ''' recounted after department edits.
    ''' </summary>
    Dim lngStoreItemsCount As Long = 0

    ''' <summary>
    ''' Collection last shown in the store items view, sorted by name. Each keystroke in the search
    ''' box filters this collection instead of reloading from the store.
    ''' </summary>
    Dim objCurrentStoreItems As New CItemCollection


    ''' <summary>
    ''' Shows a store by ID: binds its departments, rebuilds the store item columns, fills the items
    ''' of the department the combo selects, and remembers the store as the last one opened.
    ''' </summary>
    Public Sub LoadExistingStore(ByVal lngStoreID As Long)

        Dim objOptions As New COptions

        Dim lngDeptID As Long

        ' A fresh CStore replaces the current one, so the departments and items come only from the
        ' requested store.
        objCurrentStore = New CStore(objFileStoreItems)

        'store loads items in all depts
        objCurrentStore.Load(lngStoreID)

        txtStoreName.Text = objCurrentStore.strName

        ' The combo must be bound before the items are filled, because the department to show is
        ' read back from it two steps later.
        FillDepartments()

        'sets items to show all depts menu items
        StoreItemsInitialize()

        'fill menu items with default dept
        lngDeptID = cboDepts.SelectedValue
        ' The value is 0 only when the combo is empty. FillDepartments adds the " All" entry only
        ' when the store has departments, and an empty binding yields Nothing, which becomes 0 as
        ' a Long.
        If lngDeptID <> 0 Then
            FillStoreItemsDept(lngDeptID)
        Else
            Me.Show()
            MsgBox("There are no departments", MsgBoxStyle.Information, "Grocery List")
        End If

        ' Stored as the LastStoreOpened option, which LoadDefaultStore reads on the next start to
        ' reopen this store.
        objOptions.SaveOption("LastStoreOpened", lngStoreID)

    End Sub


    ''' <summary>
    ''' Fills the store items view for one department ID, or for every department when the ID is -1,
    ''' the value of the " All" entry. Only the -1 case resets lngStoreItemsCount, so the total
    ''' stays store-wide while one department is shown. For example, 120 items in all followed by a
    ''' department with 15 gives "Showing 15 of 120 items".
    ''' </summary>
    Public Sub FillStoreItemsDept(ByVal lngDeptID As Long)

        Dim objItems As CItemCollection

        If lngDeptID = -1 Then
            objItems = objCurrentStore.objGetAllDepartmentsItems()
            lngStoreItemsCount = objItems.Count
        Else
            objItems = objCurrentStore.objGetDepartmentItems(lngDeptID)

        End If

        'for the purpose of the searching, the items returned by objGetAllDepartmentsItems must be sorted by name. 

        objItems.SortByName()

        ' Kept for txtSearchBox_KeyUp, which searches within this collection. ClearSearch calls
        ' back here to restore the unfiltered set.
        objCurrentStoreItems = objItems
        StoreItemsFill(objItems)

    End Sub


    ''' <summary>
    ''' Rebinds the department combo from the current store, adding the " All" entry when the store
    ''' has at least one department.
    ''' </summary>
    Private Sub FillDepartments()
        'called from dept menu on group box and edit depts menu

        Dim objDepts As CDepartmentCollection = objCurrentStore.objGetDepartments

        'add the all depts
        If objDepts.Count > 0 Then
            ' " All" has ID -1, which FillStoreItemsDept and HandleStoreItemAdd treat as every
            ' department. Adding it only to a non-empty set leaves an empty store with an empty
            ' combo and a value of 0.
            objDepts.Add(-1, " All", True, objCurrentStore.lngID, 0)
            ' The leading space in " All" places it ahead of names that begin with a letter or
            ' digit in a name sort, making it the first combo entry.
            objDepts.SortByName()
        End If


        ' Assigning DataSource below fires SelectedIndexChanged. This flag keeps those events from
        ' refilling the items midway through the rebind.
        blnCancelCboDeptsChange = True


        ' Display and value members are set before DataSource, so the binding shows names and
        ' returns department IDs as soon as the data arrives.
        cboDepts.DisplayMember = "strName"
        'set the value to be returned for the selected menu item
        cboDepts.ValueMember = "lngID"

        'fill the dept combobox
        cboDepts.DataSource = objDepts

        blnCancelCboDeptsChange = False
    End Sub

    Private Sub btnEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleStoreItemEdit()

    End Sub


    ''' <summary>
    ''' The old values are read from the store before UpdateItem overwrites them, and handed to undo
    ''' once the views are refreshed. Reading them after UpdateItem would make undo restore the
    ''' edited values.
    ''' </summary>
    Private Sub HandleStoreItemEdit()

        Dim blnSoldByWeight, blnOldSoldByWeight As Boolean
        Dim decPrice, decOldPrice As Decimal

        Dim objLVItem As New ListViewItem
        Dim lngDept, lngOldDept As Long
        Dim lngListItemID As Long
        Dim lngItemID As Long
        Dim strItem, strPackageType As String
        Dim strOldItemName As String = String.Empty
        Dim strOldPackageType As String = String.Empty

        Dim objItem As CItem

        Dim objFrmAddEditStoreItem As New FrmAddEditStoreItem(objCurrentStore)

        If lvwStoreItems.SelectedItems.Count > 0 Then
            objLVItem = lvwStoreItems.SelectedItems(0)


            ' Sub-item 3 is the zero-width ID column from StoreItemsInitialize. Its text converts
            ' implicitly to the store item ID.
            lngItemID = objLVItem.SubItems(3).Text

            ' The dialog is filled from the stored item by its ID, not from the row's visible
            ' text.
            objFrmAddEditStoreItem.LoadStoreItem(lngItemID)

            If objFrmAddEditStoreItem.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strItem = objFrmAddEditStoreItem.txtName.Text
                decPrice = objFrmAddEditStoreItem.txtPrice.Text
                lngDept = objFrmAddEditStoreItem.cboDept.SelectedValue
                strPackageType = objFrmAddEditStoreItem.txtUnit.Text
                blnSoldByWeight = objFrmAddEditStoreItem.chkSoldByWeight.Checked


                'save for undo
                objCurrentStore.GetItem(lngItemID, strOldItemName, decOldPrice, lngOldDept, strOldPackageType, blnOldSoldByWeight)

                objCurrentStore.UpdateItem(lngItemID, strItem, decPrice, lngDept, strPackageType, blnSoldByWeight)


                objFrmAddEditStoreItem.SaveStoreItem()

                ' ClearSearch already refills the current department. The next refill shows the
                ' edited values as well, and an item moved to another department drops out of a
                ' single-department view.
                ClearSearch()
                'update store item
                FillStoreItemsDept(cboDepts.SelectedValue)

                'select edited record
                StoreItemsSelectItem(lngItemID)

                'update list if item is in list
                If objCurrentList.blnIsInList(lngItemID) Then
                    ' The list keeps its own row ID for each store item, so the list item ID is
                    ' looked up from the store item ID before the list record is read.
                    lngListItemID = objCurrentList.lngGetStoreItemListItemID(lngItemID)
                    objItem = objCurrentList.objGetItem2(lngListItemID)

                    'update list item if checkbox is checked
                    If objFrmAddEditStoreItem.chkUpdateListPrice.Checked Then
                        ' The list takes the new price only when "update list price" is ticked.
                        ' Otherwise it keeps the price it had when the item was added, while the
                        ' name, unit and department on the list row still change below.
                        objItem.decPrice = decPrice
                        objCurrentList.UpdateItem(lngListItemID, objItem.decPrice, objItem.dblQuantity)
                        UpdateListTotals()
                    End If

                    ' The row is matched by list item ID. ListItemsUpdateItem re-sorts it when the
                    ' department or name changed.
                    ListItemsUpdateItem(lngItemID, objItem.lngListItemID, objItem.strDeptName, objItem.strName, objItem.dblQuantity, objItem.decExtendedPrice, objItem.strPackageType)
                End If

                ' Saved last, after the views are refilled and rows selected, since those
                ' selection changes record not-undoable entries.
                objUndo.SaveStoreItemEdit(lngItemID, strOldItemName, decOldPrice, lngOldDept, strOldPackageType, blnOldSoldByWeight, objFrmAddEditStoreItem.chkUpdateListPrice.Checked)
            End If
            ' Disposed whether the dialog returned OK or not, because a form shown with ShowDialog
            ' is hidden rather than disposed when it closes.
            objFrmAddEditStoreItem.Dispose()

        Else
            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")
        End If


    End Sub
    ''' <summary>
    ''' Edits the store item behind the selected list row, using the same dialog as the store edit,
    ''' then refreshes the store view and that list row.
    ''' </summary>
    Private Sub HandleListItemEdit()

        Dim blnSoldByWeight As Boolean
        Dim decPrice As Decimal

        Dim lngListItemID As Long
        Dim lngStoreItemID As Long
        Dim lngDeptID As Long

        Dim objList As New CList(objFileListItems, objFileStoreItems)
        Dim objItem As CItem
        Dim objFrmAddEditStoreItem As New FrmAddEditStoreItem(objCurrentStore)

        Dim objListItem As ListViewItem

        Dim strItemName, strPackageType As String
        Dim strOldItemName As String = String.Empty
        Dim strOldPackageType As String = String.Empty

        If lvwListItems.SelectedItems.Count > 0 Then

            'get list item info
            objListItem = lvwListItems.SelectedItems(0)

            ' The hidden List Item ID column, indexed through e_ListItemsCols, holds the key into
            ' the list.
            lngListItemID = objListItem.SubItems(e_ListItemsCols.ListItemID).Text
            ' A separate CList over the same files reads the record by list item ID. Its lngID is
            ' the store item ID used to load the dialog.
            objItem = objList.objGetItem2(lngListItemID)

            lngStoreItemID = objItem.lngID
            objFrmAddEditStoreItem.LoadStoreItem(lngStoreItemID)

            'show dialog
            If objFrmAddEditStoreItem.ShowDialog() = Windows.Forms.DialogResult.OK Then

                strItemName = objFrmAddEditStoreItem.txtName.Text
                decPrice = objFrmAddEditStoreItem.txtPrice.Text
                lngDeptID = objFrmAddEditStoreItem.cboDept.SelectedValue
                strPackageType = objFrmAddEditStoreItem.txtUnit.Text
                blnSoldByWeight = objFrmAddEditStoreItem.chkSoldByWeight.Checked


                'update item in store
                objCurrentStore.UpdateItem(lngStoreItemID, strItemName, decPrice, lngDeptID, strPackageType, blnSoldByWeight)


                objFrmAddEditStoreItem.SaveStoreItem()


                'update store item
                FillStoreItemsDept(cboDepts.SelectedValue)

                'update list if item is in list
                If objCurrentList.blnIsInList(lngStoreItemID) Then
                    'update price 
                    objItem = objCurrentList.objGetItem2(lngListItemID)


                    'update list item if checkbox is checked
                    If objFrmAddEditStoreItem.chkUpdateListPrice.Checked Then
                        ' Same rule as the store edit: the list price follows the store price only
                        ' when the checkbox is ticked.
                        objItem.decPrice = decPrice
                        objCurrentList.UpdateItem(lngListItemID, objItem.decPrice, objItem.dblQuantity)
                        UpdateListTotals()
                    End If

                    ListItemsUpdateItem(lngStoreItemID, objItem.lngListItemID, objItem.strDeptName, objItem.strName, objItem.dblQuantity, objItem.decExtendedPrice, objItem.strPackageType)
                End If
            End If


            'dispose of form
            objFrmAddEditStoreItem.Dispose()


        Else
            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")
        End If

    End Sub

    ''' <summary>
    ''' Clear removes the columns as well as the rows, so the columns are re-added each time a store
    ''' loads. The ID column has width 0 and holds the store item ID as sub-item 3, which the edit,
    ''' delete, select and add-to-list code read back.
    ''' </summary>
    Private Sub StoreItemsInitialize()

        lvwStoreItems.Clear()
        lvwStoreItems.View = View.Details

        lvwStoreItems.FullRowSelect = True
        ' With HideSelection off, the selected row stays highlighted while focus is in the search
        ' box or the list view.
        lvwStoreItems.HideSelection = False

        'name unit price id
        lvwStoreItems.Columns.Add("Name", 155, HorizontalAlignment.Left)
        lvwStoreItems.Columns.Add("Unit", 68, HorizontalAlignment.Left)
        lvwStoreItems.Columns.Add("Price", 50, HorizontalAlignment.Left)
        lvwStoreItems.Columns.Add("ID", 0, HorizontalAlignment.Left)

        ' Column 2 is Price, right-aligned so that currency amounts line up.
        lvwStoreItems.Columns(2).TextAlign = HorizontalAlignment.Right

    End Sub

    ''' <summary>
    ''' Replaces every row with the given collection, in its order, and updates the Showing label.
    ''' Rows are built into an array and added with one AddRange between BeginUpdate and EndUpdate,
    ''' so the view repaints once. An empty collection declares a zero-length array (upper bound -1)
    ''' and leaves the view empty.
    ''' </summary>
    Public Sub StoreItemsFill(ByVal objItems As CItemCollection)

        Dim intPos As Integer
        Dim objLVI As ListViewItem
        Dim lviItems(objItems.Count - 1) As ListViewItem

        lvwStoreItems.BeginUpdate()
        lvwStoreItems.Items.Clear()

        For intPos = 0 To objItems.Count - 1

            objLVI = New ListViewItem(objItems.Item(intPos).strName)
            objLVI.SubItems.Add(objItems.Item(intPos).strPackageType)
            ' Price is kept in the row only as formatted currency text.
            objLVI.SubItems.Add(Format(objItems.Item(intPos).decPrice, "Currency"))
            ' The store item ID goes into the zero-width fourth column.
            objLVI.SubItems.Add(objItems.Item(intPos).lngID)
            lviItems(intPos) = objLVI

        Next

        lvwStoreItems.Items.AddRange(lviItems)

        lvwStoreItems.EndUpdate()

        'update showing label
        lblStoreShowing.Text = "Showing " & objItems.Count & " of " & lngStoreItemsCount & " items"


    End Sub


    ''' <summary>
    ''' Rewrites name, unit and price in place on each row whose hidden ID matches, without
    ''' re-sorting. The ID column is left unchanged.
    ''' </summary>
    Public Sub StoreItemsUpdateItem(ByVal lngStoreItemID As Long, ByVal strNewName As String, ByVal decNewPrice As Decimal, ByVal strNewPackageType As String)

        Dim objLVItem As ListViewItem
        For Each objLVItem In lvwStoreItems.Items
            If CLng(objLVItem.SubItems(3).Text) = lngStoreItemID Then
                objLVItem.Text = strNewName
                objLVItem.SubItems(1).Text = strNewPackageType
                objLVItem.SubItems(2).Text = Format(decNewPrice, "Currency")

            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns 0 when nothing is selected. btnAddToList_Click treats only a positive result as a
    ''' selection.
    ''' </summary>
    Private Function StoreItemsGetSelectedID() As Long

        Dim objLVItem As ListViewItem


        If lvwStoreItems.SelectedItems.Count = 0 Then
            Return 0
        Else
            objLVItem = lvwStoreItems.SelectedItems(0)
            Return objLVItem.SubItems(3).Text
        End If


    End Function
    ''' <summary>
    ''' Scans every row. On a match it clears the selection first, so only that row ends up
    ''' selected, and scrolls it into view. Selecting fires SelectedIndexChanged, which records a
    ''' not-undoable entry, so callers record their own undo step afterwards.
    ''' </summary>
    Public Sub StoreItemsSelectItem(ByVal lngStoreItemID As Long)

        Dim objLVItem As ListViewItem
        For Each objLVItem In lvwStoreItems.Items
            If CLng(objLVItem.SubItems(3).Text) = lngStoreItemID Then
                lvwStoreItems.SelectedItems.Clear()
                lvwStoreItems.EnsureVisible(objLVItem.Index)
                objLVItem.Selected = True

            End If
        Next

    End Sub
    ''' <summary>
    ''' Scans all rows without stopping at the first hit. The result is True if any row's hidden ID
    ''' matches.
    ''' </summary>
    Public Function StoreItemsItemExists(ByVal lngStoreItemID As Long) As Boolean

        Dim objLVItem As ListViewItem
        StoreItemsItemExists = False

        For Each objLVItem In lvwStoreItems.Items

            If CLng(objLVItem.SubItems(3).Text) = lngStoreItemID Then
                StoreItemsItemExists = True

            End If
        Next

    End Function

    ''' <summary>
    ''' Inserts one row in name order instead of refilling the view. The row goes before the first
    ''' existing row whose name is greater when both are upper-cased: with Apples and Carrots shown,
    ''' adding Bread lands at position 1. When no row is greater, including in an empty view, it is
    ''' appended, and an equal name goes after the existing one.
    ''' </summary>
    Public Sub StoreItemsAddItem(ByVal lngItemID As Long, ByVal strName As String, ByVal decPrice As Decimal, ByVal strPackageType As String)
        'if it already exists, it will add it as a duplicate
        Dim objLVItem As New ListViewItem


        Dim blnAdded As Boolean = False

        ' Cleared first so that the new row, marked Selected below, is the only selection.
        lvwStoreItems.SelectedItems.Clear()

        objLVItem.Text = strName

        'adding the items sorted by name to the store items listview
        objLVItem.SubItems.Add(strPackageType)
        objLVItem.SubItems.Add(Format(decPrice, "Currency"))
        objLVItem.SubItems.Add(lngItemID)
        objLVItem.Selected = True

        Dim intPos As Integer = 0

        For Each objItem As ListViewItem In lvwStoreItems.Items

            If UCase(strName) < UCase(objItem.Text) Then
                lvwStoreItems.Items.Insert(intPos, objLVItem)
                blnAdded = True
                Exit For
            End If

            intPos = intPos + 1

        Next

        If blnAdded = False Then
            lvwStoreItems.Items.Add(objLVItem)

        End If

        ' The row is in the view by now, whichever branch added it, so its Index is valid for
        ' scrolling.
        lvwStoreItems.EnsureVisible(objLVItem.Index)

    End Sub

    Public Sub StoreItemsDeleteItem(ByVal lngStoreItemID As Long)

        Dim objLVItem As ListViewItem
        For Each objLVItem In lvwStoreItems.Items
            If CLng(objLVItem.SubItems(3).Text) = lngStoreItemID Then
                lvwStoreItems.Items.Remove(objLVItem)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Skipped while FillDepartments is rebinding. Otherwise it shows the chosen department, or all
    ''' items when " All" (-1) is picked.
    ''' </summary>
    Private Sub cboDepts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDepts.SelectedIndexChanged
        'updates item list if any dept selected from menu on left
        If Not blnCancelCboDeptsChange Then
            lvwStoreItems.Items.Clear()
            'fill menu items with new dept
            FillStoreItemsDept(cboDepts.SelectedValue)
        End If
    End Sub

    Private Sub btnAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleStoreItemAdd()
    End Sub

    ''' <summary>
    ''' Opens the add dialog preset to the department in view, stores the new item, and refreshes
    ''' the view only when the new item belongs in it.
    ''' </summary>
    Private Sub HandleStoreItemAdd()

        Dim objDepts As CDepartmentCollection

        Dim blnSoldByWeight As Boolean
        Dim decPrice As Decimal

        Dim lngDeptID, lngDeptParam, lngStoreItemID As Long
        Dim objFrmAddEditStoreItem As New FrmAddEditStoreItem(objCurrentStore)
        Dim strItemName, strPackageType As String

        objFrmAddEditStoreItem.LoadNewStoreItem()


        'set dept combo on add item form to default dept if one is selected
        lngDeptParam = cboDepts.SelectedValue
        ' With " All" (-1) in view there is no single department to offer, so the dialog starts on
        ' the first department the store returns. A store with no departments leaves the dialog's
        ' combo as loaded.
        If lngDeptParam = -1 Then
            objDepts = objCurrentStore.objGetDepartments
            If objDepts.Count > 0 Then
                objFrmAddEditStoreItem.cboDept.SelectedValue = objDepts.Item(0).lngID
            End If
        Else
            objFrmAddEditStoreItem.cboDept.SelectedValue = lngDeptParam
        End If

        If objFrmAddEditStoreItem.ShowDialog() = Windows.Forms.DialogResult.OK Then


            strItemName = objFrmAddEditStoreItem.txtName.Text
            decPrice = objFrmAddEditStoreItem.txtPrice.Text
            lngDeptID = objFrmAddEditStoreItem.cboDept.SelectedValue
            strPackageType = objFrmAddEditStoreItem.txtUnit.Text
            blnSoldByWeight = objFrmAddEditStoreItem.chkSoldByWeight.Checked
            ' lngAddStoreItem saves the item and returns its new ID, which the view selection and
            ' the undo entry both use.
            lngStoreItemID = objFrmAddEditStoreItem.lngAddStoreItem()
            ' The store-wide count is raised by one instead of being recounted, keeping the "of N"
            ' label in step.
            lngStoreItemsCount = lngStoreItemsCount + 1
            'update store items list

            If lngDeptID = cboDepts.SelectedValue OrElse cboDepts.SelectedValue = -1 Then
                ' Reached only when the new item's department is the one shown, or all are shown.
                ' An item added to another department is stored but the current view is left as it
                ' was.
                ClearSearch()

                FillStoreItemsDept(cboDepts.SelectedValue)
                StoreItemsSelectItem(lngStoreItemID)

            End If
            ' Recorded after the view is refilled and the row selected, because selection changes
            ' record not-undoable entries. It is recorded whether or not the view shows the new
            ' item.
            objUndo.SaveStoreItemAdd(lngStoreItemID, lngDeptID)

        End If
        objFrmAddEditStoreItem.Dispose()
    End Sub
    Private Sub btnDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleStoreItemDelete()
    End Sub




    ''' <summary>
    ''' Hides the selected store item, lowers the store-wide count, refreshes the view, and records
    ''' undo with the item ID and the department in view.
    ''' </summary>
    Public Sub HandleStoreItemDelete()

        Dim objLVItem As ListViewItem

        Dim lngItemID As Long

        If lvwStoreItems.SelectedItems.Count > 0 Then
            objLVItem = lvwStoreItems.SelectedItems(0)
            lngItemID = objLVItem.SubItems(3).Text


            ' The item is hidden through the store rather than removed from the view directly. The
            ' refill below is what drops it from the list.
            objCurrentStore.HideItem(lngItemID)

            ' Lowered by one to match the hidden item, mirroring the increment in
            ' HandleStoreItemAdd.
            lngStoreItemsCount = lngStoreItemsCount - 1

            ' ClearSearch empties the filter and refills the current department without the hidden
            ' item.
            ClearSearch()

            FillStoreItemsDept(cboDepts.SelectedValue)


            objUndo.SaveDeleteStoreItem(lngItemID, cboDepts.SelectedValue)
        Else
            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list view columns in the order e_ListItemsCols numbers them, DeptName through
    ''' ListItemID, so the enum and this column order must change together. The store item ID and
    ''' list item ID columns have width 0 and are only read back.
    ''' </summary>
    Private Sub ListItemsInitialize()

        lvwListItems.Clear()
        lvwListItems.View = View.Details

        lvwListItems.FullRowSelect = True
        lvwListItems.HideSelection = False


        lvwListItems.Columns.Add("Department", 75, HorizontalAlignment.Left)
        lvwListItems.Columns.Add("Name", 129, HorizontalAlignment.Left)
        lvwListItems.Columns.Add("Quantity", 30, HorizontalAlignment.Left)
        lvwListItems.Columns.Add("Unit", 60, HorizontalAlignment.Left)
        lvwListItems.Columns.Add("Price", 50, HorizontalAlignment.Left)
        lvwListItems.Columns.Add("ID", 0, HorizontalAlignment.Left)

        'list item id
        lvwListItems.Columns.Add("List Item ID", 0, HorizontalAlignment.Left)

        lvwListItems.Columns(e_ListItemsCols.Price).TextAlign = HorizontalAlignment.Right
        lvwListItems.Columns(e_ListItemsCols.Quantity).TextAlign = HorizontalAlignment.Right


    End Sub


    ''' <summary>
    ''' Makes a new list for the current store, fills the name, date and tax fields with defaults,
    ''' saves the list, and records an undo entry that depends on whether a list was open before.
    ''' </summary>
    Private Sub CreateNewList()


        Dim dblTaxRate As Double
        Dim lngStartListID As Long

        If objCurrentList Is Nothing Then
            ' 0 means no list was open yet, as on a first start with no saved lists.
            lngStartListID = 0
        Else
            lngStartListID = objCurrentList.lngID
        End If

        ListItemsInitialize()


        'create list and set it as current list
        objCurrentList = New CList(objFileListItems, objFileStoreItems)
        objCurrentList.lngCreateNew(objCurrentStore.lngID)


        'set default values for list
        txtListName.Text = "New List"
        dtpListDate.Value = Now.Date

        'get default tax rate


        Dim objOptions As New COptions
        Dim strTaxRate As String = objOptions.GetOption("TaxRate")
        'if it exists, set tax rate to option
        Try
            ' The option text converts implicitly to Double. A missing or non-numeric option makes
            ' the conversion throw, and the rate falls back to 0.08.
            dblTaxRate = strTaxRate

        Catch
            'if the option has never been saved, set it to .08
            dblTaxRate = 0.08
        End Try
        ' Percent format multiplies by 100, so a stored 0.065 shows as 6.50%.
        txtTaxRate.Text = Format(dblTaxRate, "Percent")


        objCurrentList.strName = txtListName.Text
        objCurrentList.datDate = dtpListDate.Value
        objCurrentList.dblTaxRate = dblTaxRate
        ' Saved once all three defaults are set, so the new list is in the file before the totals
        ' are read.
        objCurrentList.Save()

        UpdateListTotals()

        ' With no earlier list there is nothing to switch back to, so the step is marked not
        ' undoable. Otherwise undo receives both the old and the new list IDs.
        If lngStartListID = 0 Then
            objUndo.SaveNotUndoable()

        Else
            'if old list was brought back into use in current session (not first time), change list back to that one for undo
            objUndo.SaveCreateNewList(lngStartListID, objCurrentList.lngID)

        End If

    End Sub

    Private Sub PromptLoadList()

        Dim lngListID As Long
        Dim lngStartListID As Long

        Dim objFrmLoadList As FrmLoadList

        objFrmLoadList = New FrmLoadList(objCurrentStore, objFileListItems, objFileStoreItems)
        ' Captured before the dialog can change the current list, so the undo entry points back to
        ' the list that was open. A cancelled dialog changes nothing and records nothing.
        lngStartListID = objCurrentList.lngID

        If objFrmLoadList.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lngListID = objFrmLoadList.cboLists.SelectedValue
            LoadExistingList(lngListID)

            objUndo.SaveLoadList(lngStartListID)

        End If

        objFrmLoadList.Dispose()

    End Sub

    ''' <summary>
    ''' Loads a list by ID, makes it current, shows its header fields and rows, and refreshes the
    ''' totals. Callers record any undo entry.
    ''' </summary>
    Public Sub LoadExistingList(ByVal lngListID As Long)

        Dim objList As New CList(objFileListItems, objFileStoreItems)

        objList.Load(lngListID)

        ' Made current before the date picker is set, for the same reason as in CreateNewList: the
        ' ValueChanged handler saves into objCurrentList.
        objCurrentList = objList

        txtListName.Text = objCurrentList.strName
        dtpListDate.Value = objCurrentList.datDate
        txtTaxRate.Text = Format(objCurrentList.dblTaxRate, "Percent")

        ListItemsInitialize()
        ' ListItemsFill loads its own CList by the same ID to build the rows.
        ListItemsFill(objList.lngID)

        UpdateListTotals()

    End Sub

    ''' <summary>
    ''' Shows the department editor, then rebinds the combo, reselects the earlier department if it
    ''' is still present and shown, refills the items and recounts the store-wide total, since
    ''' departments may have been added, hidden or renamed.
    ''' </summary>
    Private Sub EditDepartments()
        Dim intResult As Integer
        Dim blnResult As Boolean
        Dim objFrmAddEditDepartment As New FrmAddEditDepartment(objCurrentStore)
        Dim objDept As CDepartment
        Dim lngPrevDeptID As Long

        blnResult = False

        ' Read before the dialog opens, because FillDepartments below replaces the combo's data.
        lngPrevDeptID = cboDepts.SelectedValue

        'show department form
        intResult = objFrmAddEditDepartment.ShowDialog()

        objFrmAddEditDepartment.Dispose()

        'update list of depts
        FillDepartments()

        'if the dept before edit is not in the new combobox list
        'the value will be set to the dept before update anyway (strange)
        'so the new combo box value is set to the deleted dept, loading no items in the listbox
        'set the combobox to the original value if it is still in the dept list and has not been hidden, otherwise set it to the first value
        Dim objDepts As CDepartmentCollection = objCurrentStore.objGetDepartments
        ' A department is reselected only when it is both present and marked blnShow. Otherwise
        ' the combo keeps whatever value the rebinding left.
        For Each objDept In objDepts
            If objDept.lngID = lngPrevDeptID And objDept.blnShow = True Then
                cboDepts.SelectedValue = lngPrevDeptID
            End If
        Next

        Dim lngDeptShowing As Long
        lngDeptShowing = cboDepts.SelectedValue


        'load item list if dept selected
        If lngDeptShowing <> 0 Then
            ClearSearch()
            FillStoreItemsDept(lngDeptShowing)
            'get store item count
            lngStoreItemsCount = objCurrentStore.objGetAllDepartmentsItems.Count
        Else
            Me.Show()
            MsgBox("There are no departments", MsgBoxStyle.Information, "Grocery List")
        End If

        ' Department edits are never undoable.
        objUndo.SaveNotUndoable()

    End Sub

    'fills the listview for the items in a list
    Private Sub ListItemsFill(ByVal lngListID As Long)

        Dim objList As New CList(objFileListItems, objFileStoreItems)

        Dim objItem As CItem
        Dim objItems As CItemCollection

        objList.Load(lngListID)

        objItems = objList.objGetAllItems
        ' Sorted by department, then name, so the plain appends in ListItemsAddItem produce the
        ' same order that ListItemsAddItemSorted keeps for later inserts.
        objItems.SortByDeptThenName()

        For Each objItem In objItems
            ListItemsAddItem(objItem.lngID, objItem.lngListItemID, objItem.strDeptName, objItem.strName, objItem.dblQuantity, objItem.decExtendedPrice, objItem.strPackageType)
        Next

    End Sub

    ''' <summary>
    ''' Appends a row at the end without sorting or selecting, so it relies on the caller passing
    ''' items in order. The sub-items follow e_ListItemsCols order.
    ''' </summary>
    Private Sub ListItemsAddItem(ByVal lngStoreItemID As Long, ByVal lngListItemID As Long, ByVal strDept As String, ByVal strName As String, ByVal dblQuantity As Double, ByVal decPrice As Decimal, ByVal strPackageType As String)
        Dim objLVI As New ListViewItem

        'populate item
        objLVI.Text = strDept
        objLVI.SubItems.Add(strName)
        objLVI.SubItems.Add(dblQuantity)
        objLVI.SubItems.Add(strPackageType)
        objLVI.SubItems.Add(Format(decPrice, "Currency"))
        objLVI.SubItems.Add(lngStoreItemID)
        objLVI.SubItems.Add(lngListItemID)

        lvwListItems.BeginUpdate()

        lvwListItems.Items.Add(objLVI)
        'end added item

        lvwListItems.EndUpdate()

    End Sub


    ''' <summary>
    ''' Inserts one row, keeping department-then-name order with upper-cased comparisons. With rows
    ''' Bakery/Bread and Dairy/Milk, adding Dairy/Eggs passes Bakery, finds Dairy equal with Eggs
    ''' before Milk, and goes in at position 1. Adding Produce/Apples finds nothing greater and is
    ''' appended. The new row becomes the only selection and is scrolled into view.
    ''' </summary>
    Public Sub ListItemsAddItemSorted(ByVal lngStoreItemID As Long, ByVal lngListItemID As Long, ByVal strDept As String, ByVal strName As String, ByVal dblQuantity As Double, ByVal decPrice As Decimal, ByVal strPackageType As String)
        Dim objLVI As New ListViewItem
        Dim blnAdded As Boolean = False

        lvwListItems.BeginUpdate()

        lvwListItems.SelectedItems.Clear()

        'populate item
        objLVI.Text = strDept
        objLVI.SubItems.Add(strName)
        objLVI.SubItems.Add(dblQuantity)
        objLVI.SubItems.Add(strPackageType)
        objLVI.SubItems.Add(Format(decPrice, "Currency"))
        objLVI.SubItems.Add(lngStoreItemID)
        objLVI.SubItems.Add(lngListItemID)

        objLVI.Selected = True
        'end added item

        'adding the items sorted by dept, to lvwListItems
        Dim intPos As Integer = 0

        For Each objItem As ListViewItem In lvwListItems.Items
            If UCase(strDept) < UCase(objItem.SubItems(e_ListItemsCols.DeptName).Text) Then
                lvwListItems.Items.Insert(intPos, objLVI)
                blnAdded = True
                Exit For
            ElseIf UCase(strDept) = UCase(objItem.SubItems(e_ListItemsCols.DeptName).Text) Then
                If UCase(strName) < UCase(objItem.SubItems(e_ListItemsCols.Name).Text) Then
                    lvwListItems.Items.Insert(intPos, objLVI)
                    blnAdded = True
                    Exit For
                End If
            End If

            intPos = intPos + 1

        Next

        'if has not been added yet (listview is empty or no other dept is greater than (alphabetically) it is added
        If blnAdded = False Then
            lvwListItems.Items.Add(objLVI)

        End If

        lvwListItems.EnsureVisible(objLVI.Index)

        lvwListItems.EndUpdate()

    End Sub

    ''' <summary>
    ''' Removes the row whose hidden list item ID matches. The caller changes the list data itself.
    ''' </summary>
    Public Sub ListItemsDeleteItem(ByVal lngListItemID As Long)

        Dim objLVItem As ListViewItem

        lvwListItems.BeginUpdate()

        For Each objLVItem In lvwListItems.Items
            If CLng(objLVItem.SubItems(e_ListItemsCols.ListItemID).Text) = lngListItemID Then
                lvwListItems.Items.Remove(objLVItem)
            End If
        Next

        lvwListItems.EndUpdate()


    End Sub

    ''' <summary>
    ''' Finds the row by list item ID. A change of department or name moves the row by deleting it
    ''' and inserting it sorted, which also selects it. Otherwise only the text fields are rewritten
    ''' in place. The department check compares case-sensitively, so a case-only change also
    ''' re-sorts.
    ''' </summary>
    Public Sub ListItemsUpdateItem(ByVal lngItemID As Long, ByVal lngListItemID As Long, ByVal strNewDept As String, ByVal strNewName As String, ByVal dblNewQuantity As Double, ByVal decNewPrice As Decimal, ByVal strNewPackageType As String)

        Dim objLVItem As ListViewItem

        lvwListItems.BeginUpdate()

        For Each objLVItem In lvwListItems.Items
            If CLng(objLVItem.SubItems(e_ListItemsCols.ListItemID).Text) = lngListItemID Then

                'if the dept or the name has changed, re-add the item sorted
                If strNewDept <> objLVItem.Text Or objLVItem.SubItems(e_ListItemsCols.Name).Text <> strNewName Then
                    ListItemsDeleteItem(lngListItemID)
                    ListItemsAddItemSorted(lngItemID, lngListItemID, strNewDept, strNewName, dblNewQuantity, decNewPrice, strNewPackageType)

                Else
                    'dept and name have not changed, so update the fields in place
                    objLVItem.Text = strNewDept
                    objLVItem.SubItems(e_ListItemsCols.Name).Text = strNewName
                    objLVItem.SubItems(e_ListItemsCols.Quantity).Text = dblNewQuantity
                    objLVItem.SubItems(e_ListItemsCols.PackageType).Text = strNewPackageType
                    objLVItem.SubItems(e_ListItemsCols.Price).Text = Format(decNewPrice, "Currency")
                End If
            End If
        Next

        lvwListItems.EndUpdate()


    End Sub
    ''' <summary>
    ''' Makes the matching row the only selection, scrolls to it, and moves keyboard focus to the
    ''' list view.
    ''' </summary>
    Public Sub ListItemsSelectItem(ByVal lngListItemID As Long)

        Dim objLVItem As ListViewItem

        lvwListItems.BeginUpdate()

        For Each objLVItem In lvwListItems.Items
            If CLng(objLVItem.SubItems(e_ListItemsCols.ListItemID).Text) = lngListItemID Then
                lvwListItems.SelectedItems.Clear()
                lvwListItems.EnsureVisible(objLVItem.Index)
                objLVItem.Selected = True
                lvwListItems.Select()
            End If
        Next

        lvwListItems.EndUpdate()

    End Sub

    Private Sub btnNewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleListNew()

    End Sub

    ''' <summary>
    ''' Adds the selected store item to the current list at quantity 1 and the store's current
    ''' price. An item already in the list is not added twice; its existing row is selected instead.
    ''' In demo mode, lists are capped at g_intDemoMaxListItems items.
    ''' </summary>
    Private Sub btnAddToList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToList.Click


        Dim blnSoldByWeight As Boolean
        Dim lngItemID As Long
        Dim lngListItemID As Long
        ' An unloaded CStore over the shared file is enough to read one item and its department
        ' name by ID.
        Dim objStore As New CStore(objFileStoreItems)
        Dim strDeptName As String


        Dim strNewItemName As String = String.Empty
        Dim decNewItemPrice As Decimal
        Dim lngNewDeptID As Long
        Dim strNewPackageType As String = String.Empty

        strDeptName = String.Empty
        strNewPackageType = String.Empty

        lngItemID = StoreItemsGetSelectedID()


        ' StoreItemsGetSelectedID returns 0 when no store item is selected.
        If lngItemID > 0 Then

            If objCurrentList.blnIsInList(lngItemID) = True Then

                MsgBox("That item is already in the list", MsgBoxStyle.Information, "Item Exists")
                ' The error message parameters are:
                ' this message's text, Icon,  titlebar caption
                lngListItemID = objCurrentList.lngGetStoreItemListItemID(lngItemID)
                ListItemsSelectItem(lngListItemID)

            Else

                ' limit number of list items in the demo version
                If g_blnIsDemo And objCurrentList.lngItemCount >= g_intDemoMaxListItems Then

                    MsgBox("Demo Version: No more than " & g_intDemoMaxListItems & " items can be added to a list.", MsgBoxStyle.Information)
                    ' The error message parameters are:
                    ' this message's text, Icon,  titlebar caption

                Else
                    objStore.GetItem(lngItemID, strNewItemName, decNewItemPrice, lngNewDeptID, strNewPackageType, blnSoldByWeight)
                    objStore.GetDepartment(lngNewDeptID, strDeptName)

                    ' AddItem returns the new list item ID, the key for both the list view row and
                    ' the undo entry.
                    lngListItemID = objCurrentList.AddItem(lngItemID, decNewItemPrice, 1)

                    ' With quantity 1, the price shown on the row equals the unit price.
                    ListItemsAddItemSorted(lngItemID, lngListItemID, strDeptName, strNewItemName, 1, decNewItemPrice, strNewPackageType)
                    ListItemsSelectItem(lngListItemID)
                    UpdateListTotals()

                End If


                ' Clearing the search refills the store view and returns focus to the search box
                ' for the next item. When the demo cap blocked the add, lngListItemID is still 0
                ' and the undo call that follows is skipped.
                btnClearSearch_Click(sender, e)
                ' Saved after the view is updated, the row selected and the store items refilled,
                ' since those selection changes record not-undoable entries.
                If lngListItemID > 0 Then objUndo.SaveAddItemToList(lngListItemID)


            End If
        Else

            MsgBox("Select a Store Item", MsgBoxStyle.Information, "No Selection")
            ' The error message parameters are:
            ' this message's text, Icon,  titlebar caption

        End If


    End Sub

    Private Sub HandleListDeleteItem()

        Dim lngListItemID As Long
        Dim dblQuantity As Double
        Dim decPrice As Decimal
        Dim lngStoreItemID As Long

        ' A fresh CList over the shared files, keyed by list item ID, does the delete instead of
        ' objCurrentList.
        Dim objList As New CList(objFileListItems, objFileStoreItems)

        Dim objLVItem As ListViewItem

        If lvwListItems.SelectedItems.Count > 0 Then

            objLVItem = lvwListItems.SelectedItems(0)
            lngListItemID = objLVItem.SubItems(e_ListItemsCols.ListItemID).Text

            ' The store item ID is read before DeleteItem runs. Undo receives that store item ID
            ' rather than the deleted list item ID.
            objList.GetItem(lngListItemID, lngStoreItemID, decPrice, dblQuantity)
            objList.DeleteItem(lngListItemID)
            ListItemsDeleteItem(lngListItemID)
            UpdateListTotals()
            objUndo.SaveDeleteListItem(lngStoreItemID)
        Else

            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")
        End If


    End Sub
    Private Sub btnDeleteListItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleListDeleteItem()

    End Sub

    ''' <summary>
    ''' Raises the selected row's quantity by 0.5 for items sold by weight and by 1 otherwise, so
    ''' 1.5 becomes 2.0 for a weighed item. It then saves the item, updates the row and totals, and
    ''' records undo. In demo mode, the item-count cap used for adding also blocks the increment
    ''' once the list is at the limit.
    ''' </summary>
    Public Sub HandleListIncrementQuantity()
        Dim lngListItemID As Long

        Dim objItem As CItem
        Dim objList As New CList(objFileListItems, objFileStoreItems)

        Dim objLVItem As ListViewItem


        If lvwListItems.SelectedItems.Count > 0 Then
            objLVItem = lvwListItems.SelectedItems(0)
            lngListItemID = objLVItem.SubItems(e_ListItemsCols.ListItemID).Text


            objItem = objList.objGetItem2(lngListItemID)

            ' limit number of list items in the demo version
            If g_blnIsDemo AndAlso objCurrentList.lngItemCount >= g_intDemoMaxListItems Then

                MsgBox("Demo Version: No more than " & g_intDemoMaxListItems & " items can be added to a list.", MsgBoxStyle.Information)
                ' The error message parameters are:
                ' this message's text, Icon,  titlebar caption

            Else

                ' call list.UpdateItem from here
                If objItem.blnSoldByWeight Then
                    objItem.dblQuantity += 0.5
                Else
                    objItem.dblQuantity += 1
                End If
                objList.UpdateItem(lngListItemID, objItem.lngListID, objItem.lngID, objItem.decPrice, objItem.dblQuantity)

                ListItemsUpdateItem(objItem.lngID, objItem.lngListItemID, objItem.strDeptName, objItem.strName, objItem.dblQuantity, objItem.decExtendedPrice, objItem.strPackageType)
                UpdateListTotals()
                objUndo.SaveListIncrementQuantity(lngListItemID)
            End If

        Else

            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")

        End If

    End Sub
    Private Sub btnQuantityInc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleListIncrementQuantity()
    End Sub

    Private Sub btnLoadList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleListOpen()

    End Sub

    ''' <summary>
    ''' Saves only the date part into whichever list is current. It also fires when code sets the
    ''' picker while a list is created or loaded.
    ''' </summary>
    Private Sub dtpListDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpListDate.ValueChanged

        objCurrentList.datDate = dtpListDate.Value.Date
        objCurrentList.Save()

    End Sub


    ''' <summary>
    ''' The name is saved when the box loses focus, not on each keystroke.
    ''' </summary>
    Private Sub txtListName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtListName.Leave

        Dim strListName As String
        strListName = txtListName.Text

        objCurrentList.strName = strListName
        objCurrentList.Save()

    End Sub

    Private Sub btnDeleteList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        HandleListDelete()

    End Sub


    'updates list when "new" is selected
    Private Sub HandleListNew()

        CreateNewList()

    End Sub


    Private Sub HandleListOpen()

        PromptLoadList()

    End Sub

    Private Sub HandleListDelete()

        If objCurrentList Is Nothing Then
            MsgBox("No list is opened", MsgBoxStyle.Information, "Grocery List")
        Else

            If MsgBox("Delete Grocery List? This action cannot be undone.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Ok Then

                objCurrentList.Delete(objCurrentList.lngID)

                ' LoadDefaultList opens the remaining list with the latest date for this store, or
                ' creates one when none is left.
                LoadDefaultList()
                ' Marked not undoable, matching the warning in the prompt.
                objUndo.SaveNotUndoable()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lowers the quantity by the same steps as the increment, but never below one step. A weighed
    ''' item at 0.5 or a counted item at 1 keeps its quantity, and the save, row update, totals and
    ''' undo entry still follow.
    ''' </summary>
    Public Sub HandleListDecrementQuantity()

        Dim lngListItemID As Long

        Dim objItem As CItem
        Dim objList As New CList(objFileListItems, objFileStoreItems)

        Dim objLVItem As ListViewItem

        'get the index of the selected item
        If lvwListItems.SelectedItems.Count > 0 Then
            objLVItem = lvwListItems.SelectedItems(0)
            lngListItemID = objLVItem.SubItems(e_ListItemsCols.ListItemID).Text

            objItem = objList.objGetItem2(lngListItemID)

            ' call list.UpdateItem from here
            If objItem.blnSoldByWeight Then
                If objItem.dblQuantity > 0.5 Then
                    objItem.dblQuantity -= 0.5
                Else
                    'dont decrement quantity to 0
                End If
            Else
                If objItem.dblQuantity > 1 Then
                    objItem.dblQuantity -= 1
                Else
                    'dont decrement quantity to 0
                End If

            End If
            objList.UpdateItem(lngListItemID, objItem.decPrice, objItem.dblQuantity)
            ListItemsUpdateItem(objItem.lngID, objItem.lngListItemID, objItem.strDeptName, objItem.strName, objItem.dblQuantity, objItem.decExtendedPrice, objItem.strPackageType)
            UpdateListTotals()
            objUndo.SaveListDecrementQuantity(lngListItemID)

        Else

            MsgBox("Select an item", MsgBoxStyle.Information, "No Selection")

        End If

    End Sub

    Private Sub btnQuantityDec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleListDecrementQuantity()
    End Sub

    ''' <summary>
    ''' Reads subtotal, tax, total and item count from the current list and shows them as currency
    ''' or a count. Each change to list items, prices or the tax rate calls it afterwards.
    ''' </summary>
    Public Sub UpdateListTotals()

        Dim decSubTotal As Decimal
        Dim decTax As Decimal
        Dim decTotal As Decimal
        Dim lngItemCount As Long


        objCurrentList.GetListTotals(decSubTotal, decTax, decTotal, lngItemCount)

        txtSubTotal.Text = Format(decSubTotal, "Currency")
        txtTax.Text = Format(decTax, "Currency")
        txtTotal.Text = Format(decTotal, "Currency")
        txtItems.Text = lngItemCount

    End Sub

    Private Sub miQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the tax box until the text, with the percent sign removed, is
    ''' numeric.
    ''' </summary>
    Private Sub txtTaxRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTaxRate.Validating

        Dim strTaxRate As String

        'remove spaces and %
        strTaxRate = Replace(txtTaxRate.Text, " ", "")

        strTaxRate = Replace(txtTaxRate.Text, "%", "")

        If Not IsNumeric(strTaxRate) Then
            e.Cancel = True
            MessageBox.Show("The Tax Rate must be a number")
        End If

    End Sub

    ''' <summary>
    ''' Runs only after Validating passed. The typed number is read as a percentage and stored as a
    ''' fraction: typing 7.5 or 7.5% stores 0.075 on the list, which is saved and shown back in
    ''' Percent format before the totals are recalculated.
    ''' </summary>
    Private Sub txtTaxRate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTaxRate.Validated

        Dim strTaxRate As String

        'remove spaces and %
        strTaxRate = Replace(txtTaxRate.Text, " ", "")

        strTaxRate = Replace(txtTaxRate.Text, "%", "")


        'convert to fraction
        strTaxRate = CStr(CDbl(strTaxRate) / 100)

        objCurrentList.dblTaxRate = strTaxRate
        objCurrentList.Save()

        'output tax in percent format
        txtTaxRate.Text = Format(strTaxRate, "Percent")

        UpdateListTotals()

    End Sub

    ''' <summary>
    ''' Opens the list with the latest date among the current store's saved lists, or creates one
    ''' when the store has none.
    ''' </summary>
    Public Sub LoadDefaultList()

        Dim objSavedLists As New CSavedLists
        Dim objCurrentLists As CListCollection
        Dim lngListID As Long
        Dim datDate As Date

        lngListID = 0
        ' Starting at Date.MinValue lets any real list date replace it on the first comparison.
        datDate = Date.MinValue

        objCurrentLists = objSavedLists.objGetStoreLists(objCurrentStore.lngID, objFileListItems, objFileStoreItems)

        If objCurrentLists.Count = 0 Then
            'create new list
            CreateNewList()

        Else
            'get latest list
            For Each objList As CList In objCurrentLists
                ' The comparison is strictly greater, so when two lists share a date, the first in
                ' collection order is kept.
                If objList.datDate > datDate Then
                    lngListID = objList.lngID
                    datDate = objList.datDate
                End If
            Next

            LoadExistingList(lngListID)

        End If

    End Sub


    ''' <summary>
    ''' Chooses the store to show at start or after a delete. It takes the store named by the
    ''' LastStoreOpened option when that is numeric and still exists, otherwise the first store
    ''' returned, and it creates a new store when there are none.
    ''' </summary>
    Private Sub LoadDefaultStore()

        Dim objSavedStores As New CSavedStores(objFileStoreItems)
        Dim objStores As CStoreCollection

        Dim strLastStoreOption As String
        Dim lngStoreID, lngLastStoreID As Long
        Dim objOptions As COptions

        lngStoreID = 0

        objStores = objSavedStores.objGetStores()

        If objStores.Count = 0 Then

            'create new store
            CreateNewStore()

        Else

            objOptions = New COptions()
            strLastStoreOption = objOptions.GetOption("LastStoreOpened")
            ' A missing or non-numeric option falls through to the first store.
            If IsNumeric(strLastStoreOption) Then

                lngLastStoreID = CLng(strLastStoreOption)

                'if the saved store exists, load it
                If objSavedStores.Exists(lngLastStoreID) Then
                    LoadExistingStore(lngLastStoreID)
                Else
                    'take first store in list of stores if saved option does not exist
                    LoadExistingStore(objStores.Item(0).lngID)
                End If
            Else
                'take first store in list of stores if saved option is not numeric
                LoadExistingStore(objStores.Item(0).lngID)

            End If

        End If

    End Sub

    Private Sub miAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAbout.Click
        Dim objFrmAbout As New FrmAbout()

        objFrmAbout.ShowDialog()
        objFrmAbout.Dispose()

        ' Opening the About box clears the undo point, as the help, print and report actions do.
        objUndo.SaveNotUndoable()
    End Sub

    Private Sub miContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miContents.Click
        System.Windows.Forms.Help.ShowHelp(Me, "GroceryList.chm")

        objUndo.SaveNotUndoable()

    End Sub

    ''' <summary>
    ''' Typed commas are swallowed and never reach the list name. The store name box does the same.
    ''' </summary>
    Private Sub txtListName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtListName.KeyPress
        If e.KeyChar = "," Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A double-click adds the store item through the same path as the Add button.
    ''' </summary>
    Private Sub lvwStoreItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwStoreItems.DoubleClick
        btnAddToList.PerformClick()
    End Sub

    ''' <summary>
    ''' Column indexes for lvwListItems. The order must match the columns added in
    ''' ListItemsInitialize and the sub-items written by ListItemsAddItem and
    ''' ListItemsAddItemSorted.
    ''' </summary>
    Private Enum e_ListItemsCols
        DeptName
        Name
        Quantity
        PackageType
        Price
        ID
        ListItemID
    End Enum

    ''' <summary>
    ''' Dispatches by the clicked button's position in the toolbar. Positions 3 and 7 are
    ''' separators, so inserting or reordering buttons changes which handler each one calls.
    ''' </summary>
    Private Sub tbStore_ButtonClick(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles tbStore.ButtonClick
        Select Case tbStore.Buttons.IndexOf(e.Button)
            Case 0
                HandleStoreNew()
            Case 1
                PromptLoadStore()
            Case 2
                HandleStoreDelete()
            Case 3
                'separator
            Case 4
                HandleStoreItemAdd()
            Case 5
                HandleStoreItemEdit()
            Case 6
                HandleStoreItemDelete()
            Case 7
                'separator
            Case 8
                EditDepartments()
        End Select
    End Sub

    ''' <summary>
    ''' Same position-based dispatch as the store toolbar, with separators at positions 3 and 5.
    ''' </summary>
    Private Sub tbList_ButtonClick(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
    Handles tbList.ButtonClick
        Select Case tbList.Buttons.IndexOf(e.Button)
            Case 0
                HandleListNew()
            Case 1
                HandleListOpen()
            Case 2
                HandleListDelete()
            Case 3
                'separator
            Case 4
                HandleListPrint()
            Case 5
                'separator
            Case 6
                HandleListItemEdit()
            Case 7
                HandleListIncrementQuantity()
            Case 8
                HandleListDecrementQuantity()
            Case 9
                HandleListDeleteItem()

        End Select
    End Sub

    Private Sub miListPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListPrintPreview.Click
        HandleListPrint()

    End Sub
    ''' <summary>
    ''' Builds the list report and shows it in a print preview that opens centred and sized like the
    ''' main window.
    ''' </summary>
    Private Sub HandleListPrint()

        Dim blnLargePrint As Boolean

        Dim objOptions As New COptions
        Dim objPrntDlg As New System.Windows.Forms.PrintPreviewDialog
        Dim strLargePrint As String

        strLargePrint = objOptions.GetOption("LargePrint")

        ' Large print is used only when the LargePrint option is exactly the text "True".
        If strLargePrint = "True" Then
            blnLargePrint = True
        Else
            blnLargePrint = False

        End If

        Dim objReport As New CRptFxGroceryList(objCurrentList, blnLargePrint)

        objPrntDlg.StartPosition = FormStartPosition.CenterParent
        objPrntDlg.Width = Me.Width
        objPrntDlg.Height = Me.Height
        objPrntDlg.Document = objReport.pDoc
        objPrntDlg.ShowDialog()
        objPrntDlg.Dispose()

        objUndo.SaveNotUndoable()
    End Sub

    Private Sub miListNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListNew.Click
        CreateNewList()
    End Sub

    Private Sub miListOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListOpen.Click
        PromptLoadList()

    End Sub


    Private Sub miStoreAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreAddItem.Click
        HandleStoreItemAdd()

    End Sub

    Private Sub miStoreEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreEditItem.Click
        HandleStoreItemEdit()
    End Sub

    Private Sub miStoreDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreDeleteItem.Click
        HandleStoreItemDelete()
    End Sub

    Private Sub miDepartments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDepartments.Click
        EditDepartments()

    End Sub

    Private Sub miListDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListDelete.Click
        HandleListDelete()

    End Sub

    Private Sub miListIncItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListIncItemQuantity.Click
        HandleListIncrementQuantity()

    End Sub

    Private Sub miListDecItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListDecItemQuantity.Click
        HandleListDecrementQuantity()

    End Sub

    Private Sub miListDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListDeleteItem.Click
        HandleListDeleteItem()

    End Sub

    Private Sub lvwStoreItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwStoreItems.KeyDown
        Select Case e.KeyData
            Case Keys.Delete
                HandleStoreItemDelete()
            Case Keys.Enter
                btnAddToList.PerformClick()
        End Select

    End Sub

    Private Sub lvwListItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvwListItems.KeyDown
        Select Case e.KeyData
            Case Keys.Add
                HandleListIncrementQuantity()
            Case Keys.Oemplus
                HandleListIncrementQuantity()
            Case Keys.Subtract
                HandleListDecrementQuantity()
            Case Keys.OemMinus
                HandleListDecrementQuantity()
            Case Keys.Delete
                HandleListDeleteItem()

        End Select

    End Sub

    Private Sub MiStoreNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MiStoreNew.Click
        HandleStoreNew()
    End Sub

    Private Sub HandleStoreNew()
        CreateNewStore()
    End Sub
    ''' <summary>
    ''' Creates and saves a store named "New Store" with one "New Department", switches to it, and
    ''' gives it a default list.
    ''' </summary>
    Private Sub CreateNewStore()

        Dim lngStartStoreID, lngNewStoreID As Long
        Dim objFileDepartments As CFileDepartments

        ' On the first start there is no store yet, so the new store is made on a fresh CStore.
        If objCurrentStore Is Nothing Then objCurrentStore = New CStore(objFileStoreItems)

        'save start store id for undo
        lngStartStoreID = objCurrentStore.lngID

        'create store and set as current store
        lngNewStoreID = objCurrentStore.lngCreateNew()


        'set default values for store
        objCurrentStore.strName = "New Store"

        ' The name and Save act on the object lngCreateNew was called on. LoadExistingStore below
        ' then replaces it with a freshly loaded CStore for the new ID.
        objCurrentStore.Save()


        ' The one department gives LoadExistingStore a non-empty combo, so it fills items instead
        ' of reporting that there are no departments.
        objFileDepartments = New CFileDepartments

        'add new department to new store
        objFileDepartments.Add(lngNewStoreID, "New Department")

        LoadExistingStore(lngNewStoreID)

        'the new store has no lists, so a default list is created
        LoadDefaultList()

        objUndo.SaveCreateNewStore(lngStartStoreID, lngNewStoreID)

    End Sub

    ''' <summary>
    ''' Renames the current store when the box loses focus and saves it.
    ''' </summary>
    Private Sub txtStoreName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStoreName.Leave
        objCurrentStore.strName = txtStoreName.Text
        objCurrentStore.Save()

    End Sub

    Private Sub txtStoreName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStoreName.KeyPress


        If e.KeyChar = "," Then
            e.Handled = True
        End If

    End Sub

    Private Sub miStoreOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreOpen.Click
        PromptLoadStore()

    End Sub

    ''' <summary>
    ''' On OK, switches to the chosen store and its latest list. A cancelled dialog changes nothing
    ''' and records nothing.
    ''' </summary>
    Private Sub PromptLoadStore()

        Dim lngStoreID As Long
        Dim lngStartStoreID As Long
        Dim frmLoadStore As FrmLoadStore

        frmLoadStore = New FrmLoadStore(objFileStoreItems)

        If frmLoadStore.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Captured only when the dialog returns OK, as the undo entry's way back to the
            ' previous store.
            lngStartStoreID = objCurrentStore.lngID
            lngStoreID = frmLoadStore.cboStores.SelectedValue

            LoadExistingStore(lngStoreID)
            LoadDefaultList()
            objUndo.SaveLoadStore(lngStartStoreID)

        End If

        frmLoadStore.Dispose()
    End Sub
    Private Sub HandleStoreDelete()

        'show confirm message
        If MsgBox("Delete Store? Lists for this store will also be deleted. This action cannot be undone.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Ok Then

            ' Deletes the store along with its lists through the list items file. LoadDefaultStore
            ' then picks another store, or makes a new one.
            objCurrentStore.Delete(objCurrentStore.lngID, objFileListItems)
            LoadDefaultStore()
            LoadDefaultList()

            objUndo.SaveNotUndoable()
        End If

    End Sub

    Private Sub MiStoreDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MiStoreDelete.Click
        HandleStoreDelete()
    End Sub

    ''' <summary>
    ''' Suggests a file name from the store name with spaces and the characters / \ ? : &lt; &gt; |
    ''' ! $ * removed, so "Corner Market: Main" becomes "CornerMarketMain.txt". The current store is
    ''' then exported to the path chosen.
    ''' </summary>
    Private Sub PromptExportStore()

        Dim SaveFileDialog As New SaveFileDialog
        Dim strFileName As String


        SaveFileDialog.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.RestoreDirectory = True


        strFileName = objCurrentStore.strName
        strFileName = strFileName.Replace(" ", String.Empty)

        'remove excluded chars
        strFileName = strFileName.Replace("/", String.Empty)
        strFileName = strFileName.Replace("\", String.Empty)
        strFileName = strFileName.Replace("?", String.Empty)
        strFileName = strFileName.Replace(":", String.Empty)
        strFileName = strFileName.Replace("<", String.Empty)
        strFileName = strFileName.Replace(">", String.Empty)
        strFileName = strFileName.Replace("|", String.Empty)
        strFileName = strFileName.Replace("!", String.Empty)
        strFileName = strFileName.Replace("$", String.Empty)
        strFileName = strFileName.Replace("*", String.Empty)



        SaveFileDialog.DefaultExt = ".txt"
        SaveFileDialog.FileName = strFileName & ".txt"

        If SaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            objCurrentStore.Export(objCurrentStore.lngID, SaveFileDialog.FileName)

        End If

        SaveFileDialog.Dispose()
        ' The undo point is cleared whether or not the dialog was cancelled.
        objUndo.SaveNotUndoable()

    End Sub

    Private Sub miStoreExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreExport.Click
        PromptExportStore()


    End Sub

    ''' <summary>
    ''' Reads the import file's own store ID and name first. If that ID has been imported before,
    ''' the mapped local store is updated after confirmation; otherwise a new store is created from
    ''' the file. In both cases the imported store is then shown with its latest list, and the undo
    ''' point is cleared.
    ''' </summary>
    Private Sub PromptImportStore()

        Dim lngImportStoreID, lngStoreID As Long
        Dim lngNewStoreID As Long

        Dim objOpenFileDialog As New OpenFileDialog
        Dim strExistingStoreName As String
        Dim strStoreName As String = String.Empty

        Dim objSavedStores As CSavedStores

        objOpenFileDialog.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        objOpenFileDialog.FilterIndex = 1
        objOpenFileDialog.RestoreDirectory = True

        If objOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            'read the store id and name from the import file
            objCurrentStore.GetImportFileInfo(objOpenFileDialog.FileName, lngImportStoreID, strStoreName)

            objSavedStores = New CSavedStores(objFileStoreItems)
            ' Imported store IDs are mapped to local store IDs, so re-importing a file updates the
            ' same local store instead of adding a copy.
            If objSavedStores.ImportedStoreIDExists(lngImportStoreID) Then
                lngStoreID = objSavedStores.GetImportedStoreStoreID(lngImportStoreID)
                strExistingStoreName = objSavedStores.GetStoreName(lngStoreID)

                If MsgBox("This will update your existing store """ & strExistingStoreName & """. This process may take a few minutes. Continue?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Ok Then

                    'update existing store
                    objCurrentStore.Update(objOpenFileDialog.FileName, lngStoreID, strStoreName)

                    'display existing store
                    LoadExistingStore(lngStoreID)
                    LoadDefaultList()
                End If
            Else
                'if store does not exist, create a new one
                If MsgBox("This will create a new store. Continue?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Ok Then

                    'import new store
                    lngNewStoreID = objCurrentStore.Import(objOpenFileDialog.FileName, lngImportStoreID, strStoreName)
                    ' Import returns the local ID of the newly created store, which is then shown.
                    LoadExistingStore(lngNewStoreID)
                    LoadDefaultList()
                End If

            End If

        End If

        objOpenFileDialog.Dispose()
        objUndo.SaveNotUndoable()

    End Sub

    Private Sub miStoreImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStoreImport.Click
        PromptImportStore()

    End Sub
    ''' <summary>
    ''' Shows the demo splash with the given countdown. Cancel on the splash opens registration. A
    ''' successful registration clears the demo flag; a failed or cancelled one shows the splash
    ''' again. Any other splash result just closes it.
    ''' </summary>
    Private Sub ShowSplash(ByVal intCountDown As Integer)

        Dim objFrmRegister As FrmRegister


        Dim objFrmDemoSplash As New FrmDemoSplash


        objFrmDemoSplash.intCountDown = intCountDown
        If objFrmDemoSplash.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

            ' Read before Dispose, since the value lives on the splash form. The splash then
            ' resumes from where it stopped instead of restarting at 15.
            intCountDown = objFrmDemoSplash.intCountDown
            objFrmDemoSplash.Dispose()

            objFrmRegister = New FrmRegister

            If objFrmRegister.ShowDialog() = Windows.Forms.DialogResult.OK Then
                MsgBox("Registration Successful.", MsgBoxStyle.Information)
                g_blnIsDemo = False
            Else

                ' Recursion continues until the splash closes without Cancel or registration
                ' succeeds.
                ShowSplash(intCountDown)

            End If

        Else
            objFrmDemoSplash.Dispose()

        End If
    End Sub


    Private Sub mnuAddItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddItem.Click
        HandleStoreItemAdd()

    End Sub

    Private Sub MnuEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEditItem.Click
        HandleStoreItemEdit()

    End Sub

    Private Sub MnuDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDeleteItem.Click
        HandleStoreItemDelete()

    End Sub


    Private Sub mnuAddItemToList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddItemToList.Click
        btnAddToList.PerformClick()

    End Sub

    Private Sub mnuListIncItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListIncItemQuantity.Click
        HandleListIncrementQuantity()

    End Sub

    Private Sub mnuListDecItemQuantity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListDecItemQuantity.Click
        HandleListDecrementQuantity()

    End Sub

    Private Sub mnuListDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListDeleteItem.Click
        HandleListDeleteItem()

    End Sub


    ''' <summary>
    ''' Undo runs entirely through CUndo, which holds this form's reference from the constructor.
    ''' </summary>
    Private Sub miUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUndo.Click
        objUndo.UndoLastAction()
    End Sub

    ''' <summary>
    ''' Any change of selection in the store items clears the undo point. For this reason, the add,
    ''' edit and list handlers record their undo entry after refilling and selecting rows.
    ''' </summary>
    Private Sub lvwStoreItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwStoreItems.SelectedIndexChanged
        objUndo.SaveNotUndoable()

    End Sub

    ''' <summary>
    ''' The same rule applies to selection changes in the list items view.
    ''' </summary>
    Private Sub lvwListItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwListItems.SelectedIndexChanged
        objUndo.SaveNotUndoable()
    End Sub

    Private Sub miStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStatistics.Click

        Dim dtBeginDate, dtEndDate As Date
        Dim objFrmDateSelection As New FrmDateSelection(objCurrentStore.lngID, objFileListItems, objFileStoreItems)

        If objFrmDateSelection.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The end date is moved one day on, so an end picked as day 7 at midnight is passed to
            ' the report as day 8 at midnight, and all of day 7 falls inside the range.
            dtBeginDate = objFrmDateSelection.dtpBeginDate.Value

            'add one to end date to get past midnight on that date
            dtEndDate = DateAdd(DateInterval.Day, 1, objFrmDateSelection.dtpEndDate.Value)

            Dim objRpt As New CRptFxStatistics(objCurrentStore.lngID, dtBeginDate, dtEndDate, objFileListItems, objFileStoreItems)

            Dim objPrntDlg As New System.Windows.Forms.PrintPreviewDialog
            objPrntDlg.StartPosition = FormStartPosition.CenterParent
            objPrntDlg.Width = Me.Width
            objPrntDlg.Height = Me.Height
            objPrntDlg.Document = objRpt.pDoc
            objPrntDlg.ShowDialog()
            objPrntDlg.Dispose()
        End If
        objFrmDateSelection.Dispose()

        objUndo.SaveNotUndoable()

    End Sub

    Private Sub miOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miOptions.Click
        Dim objFrmOptions As New frmOptions
        objFrmOptions.ShowDialog()
        objFrmOptions.Dispose()

    End Sub

    ''' <summary>
    ''' Same registration flow as the Enter Number menu item: on success, the demo flag is cleared
    ''' and the register menu is hidden.
    ''' </summary>
    Private Sub miRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRegister.Click
        Dim objFrmRegister As New FrmRegister

        If objFrmRegister.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MsgBox("Registration Successful.", MsgBoxStyle.Information)
            g_blnIsDemo = False
            mnuRegister.Visible = False
        End If
    End Sub

    Private Sub miRegisterEnterNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRegisterEnterNumber.Click
        Dim objFrmRegister As New FrmRegister

        If objFrmRegister.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MsgBox("Registration Successful.", MsgBoxStyle.Information)
            g_blnIsDemo = False
            mnuRegister.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Prints directly once the printer dialog returns OK, using the same LargePrint rule as the
    ''' preview.
    ''' </summary>
    Private Sub miListPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miListPrint.Click
        Dim blnIsLargePrint As Boolean

        Dim objOptions As New COptions
        Dim objPrntDlg As PrintDialog

        Dim strLargePrint As String = objOptions.GetOption("LargePrint")

        If strLargePrint = "True" Then
            blnIsLargePrint = True
        Else
            blnIsLargePrint = False

        End If

        Dim objReport As New CRptFxGroceryList(objCurrentList, blnIsLargePrint)


        objPrntDlg = New PrintDialog

        objPrntDlg.Document = objReport.pDoc
        If objPrntDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Unlike the preview, this clears the undo point only when printing goes ahead.
            objReport.pDoc.Print()
            objUndo.SaveNotUndoable()

        End If
        objPrntDlg.Dispose()

    End Sub


    Private Sub FrmGroceryList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub miListEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miListEditItem.Click
        HandleListItemEdit()
    End Sub

    Private Sub mnuListEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListEditItem.Click
        HandleListItemEdit()

    End Sub


    ''' <summary>
    ''' Closes the two item files opened in the constructor, on any close that raises FormClosing.
    ''' </summary>
    Private Sub FrmGroceryList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        objFileListItems.Close()
        objFileStoreItems.Close()
    End Sub


    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSearch.Click
        ClearSearch()
    End Sub
    ''' <summary>
    ''' Empties the search box and refills the view from the current department, which also resets
    ''' objCurrentStoreItems, then returns focus to the search box. Many handlers call this just
    ''' before their own FillStoreItemsDept.
    ''' </summary>
    Private Sub ClearSearch()

        txtSearchBox.Text = String.Empty
        lvwStoreItems.Items.Clear()
        FillStoreItemsDept(cboDepts.SelectedValue)
        txtSearchBox.Focus()

    End Sub

    Private Sub txtSearchBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchBox.KeyPress

    End Sub

    ''' <summary>
    ''' Filters on each key release, always starting from objCurrentStoreItems, so deleting
    ''' characters widens the result again. The Showing label updates with each fill.
    ''' </summary>
    Private Sub txtSearchBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBox.KeyUp
        StoreItemsFill(objCurrentStoreItems.Search(txtSearchBox.Text))
    End Sub

    ''' <summary>
    ''' Focus starts in the search box, so typing filters the store items immediately.
    ''' </summary>
    Private Sub FrmGroceryList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtSearchBox.Focus()
    End Sub

    Private Sub txtSearchBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBox.KeyDown


        ' The Down arrow leaves the search box for the store items and selects the first row, if
        ' there is one, so Enter can then add it through lvwStoreItems_KeyDown.
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            lvwStoreItems.Focus()
            If lvwStoreItems.Items.Count > 0 Then
                lvwStoreItems.Items(0).Selected = True
            End If
            lvwStoreItems.Select()
        End If

    End Sub
End Class
