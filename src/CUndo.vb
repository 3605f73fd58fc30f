' Keeps a single-step undo for the grocery-list form. Each Save method records the data needed to
' reverse one user action and sets lngLastAction. UndoLastAction then dispatches on that value to
' the matching Undo routine, which reverses the action through the form's store, list and control
' helpers. Only one action is held, so a later Save overwrites the shared fields. m_lngItemID
' holds a store item ID for some actions and a list item ID for others. The form must be given to
' the constructor before anything sets lngLastAction, because the setter touches the form's Undo
' menu item.
Option Explicit On 

Public Class CUndo

    Private m_lngLastAction As Long         'holds enum of last action done that can be undone
    ''' <summary>
    ''' Form that every undo acts on, through its store, list and controls; it is assigned once in
    ''' the constructor.
    ''' </summary>
    Private m_frmGroceryList As FrmGroceryList

    ''' <summary>
    ''' NotUndoable is 0 and the other members count up from 1 in declaration order; lngLastAction
    ''' holds them as Long, so reordering members changes what a held value means.
    ''' </summary>
    Public Enum Actions
        NotUndoable = 0
        DeleteStoreItem
        CreateNewStore
        LoadStore
        StoreItemAdd
        StoreItemEdit
        CreateNewList
        LoadList
        ListIncrementQuantity
        ListDecrementQuantity
        DeleteListItem
        AddItemToList
    End Enum
    'private undo variables--------------------------------------------------------
    Private m_lngItemID As Long
    Private m_lngDeptID As Long
    ''' <summary>
    ''' Store that was current before a new store was created or another store loaded; both the
    ''' CreateNewStore and LoadStore undos reload it.
    ''' </summary>
    Private m_lngLastStoreID As Long
    Private m_lngNewStoreID As Long
    Private m_strItemName As String
    Private m_decItemPrice As Decimal
    Private m_strPackageType As String
    Private m_blnSoldByWeight As Boolean
    ''' <summary>
    ''' List that was current before a new list was created or another list loaded; both list undos
    ''' reload it.
    ''' </summary>
    Private m_lngLastlistID As Long
    Private m_lngNewlistID As Long
    ''' <summary>
    ''' Whether the edit also pushed its new price into the current list, so that undoing it writes
    ''' the old price back there as well.
    ''' </summary>
    Private m_blnUpdateListPrice As Boolean
    '------------------------------------------------------------------------------
    Public Property lngLastAction() As Long
        Get
            Return m_lngLastAction
        End Get
        Set(ByVal Value As Long)
            ' Keeps the Undo menu item in step with this value: NotUndoable disables it, any other
            ' value enables it.
            If Value = Actions.NotUndoable Then
                m_frmGroceryList.miUndo.Enabled = False
            Else
                m_frmGroceryList.miUndo.Enabled = True
            End If
            m_lngLastAction = Value
        End Set
    End Property

    Public Sub New(ByRef form As FrmGroceryList)
        m_frmGroceryList = form
        ' This goes through the property, not the field, so the Undo menu starts disabled; it must
        ' follow the form assignment above, or the setter would have no form to update.
        Me.lngLastAction = Actions.NotUndoable
    End Sub

    Public Sub UndoLastAction()
        ' A value with no matching Case, including NotUndoable, skips the Select and only resets
        ' the state below.
        Select Case Me.lngLastAction
            Case Actions.DeleteStoreItem
                UndoDeleteStoreItem()
            Case Actions.CreateNewStore
                UndoCreateNewStore()
            Case Actions.LoadStore
                UndoLoadStore()
            Case Actions.StoreItemAdd
                UndoStoreItemAdd()
            Case Actions.StoreItemEdit
                UndoStoreItemEdit()
            Case Actions.CreateNewList
                UndoCreateNewList()
            Case Actions.LoadList
                UndoLoadList()
            Case Actions.ListIncrementQuantity
                UndoListIncrementQuantity()
            Case Actions.ListDecrementQuantity
                UndoListDecrementQuantity()
            Case Actions.DeleteListItem
                UndoDeleteListItem()
            Case Actions.AddItemToList
                UndoAddItemToList()
        End Select
        ' Resetting after every undo gives a single level of undo: the menu disables, and a
        ' repeated call does nothing until another Save runs.
        Me.lngLastAction = Actions.NotUndoable

    End Sub
    '
    Public Sub SaveNotUndoable()
        Me.lngLastAction = Actions.NotUndoable

    End Sub
    '
    Public Sub SaveDeleteStoreItem(ByVal lngItemID As Long, ByVal lngDeptID As Long)
        m_lngItemID = lngItemID
        m_lngDeptID = lngDeptID
        Me.lngLastAction = Actions.DeleteStoreItem
    End Sub

    Private Sub UndoDeleteStoreItem()
        ' ShowItem makes the item visible again in the store data; the list view is then cleared,
        ' refilled for the saved department and the item reselected.
        m_frmGroceryList.objCurrentStore.ShowItem(m_lngItemID)
        m_frmGroceryList.lvwStoreItems.Items.Clear()
        m_frmGroceryList.FillStoreItemsDept(m_lngDeptID)
        m_frmGroceryList.StoreItemsSelectItem(m_lngItemID)
    End Sub
    '
    Public Sub SaveCreateNewStore(ByVal lngCurrentStoreID As Long, ByVal lngNewStoreID As Long)
        m_lngLastStoreID = lngCurrentStoreID
        m_lngNewStoreID = lngNewStoreID
        Me.lngLastAction = Actions.CreateNewStore

    End Sub
    '
    Private Sub UndoCreateNewStore()
        ' The new store is deleted first, together with the form's list-item file. The previous
        ' store is then reloaded and its default list opened.
        m_frmGroceryList.objCurrentStore.Delete(m_lngNewStoreID, m_frmGroceryList.objFileListItems)
        m_frmGroceryList.LoadExistingStore(m_lngLastStoreID)
        m_frmGroceryList.LoadDefaultList()
    End Sub
    '
    Public Sub SaveLoadStore(ByVal lngCurrentStoreID As Long)
        m_lngLastStoreID = lngCurrentStoreID
        Me.lngLastAction = Actions.LoadStore

    End Sub
    '
    Private Sub UndoLoadStore()
        m_frmGroceryList.LoadExistingStore(m_lngLastStoreID)
        m_frmGroceryList.LoadDefaultList()
    End Sub
    '
    Public Sub SaveStoreItemAdd(ByVal lngNewItemID As Long, ByVal lngDeptID As Long)
        m_lngItemID = lngNewItemID
        m_lngDeptID = lngDeptID
        Me.lngLastAction = Actions.StoreItemAdd

    End Sub
    '
    Private Sub UndoStoreItemAdd()
        ' If the item's department, or All, is on screen, it is selected and removed through the
        ' form's delete handler so the view updates too. Otherwise only the store data changes.
        If m_lngDeptID = m_frmGroceryList.cboDepts.SelectedValue OrElse m_frmGroceryList.cboDepts.SelectedValue = -1 Then
            'remove from storeitems list
            m_frmGroceryList.StoreItemsSelectItem(m_lngItemID)
            ' The row is selected first because HandleStoreItemDelete takes no ID and acts on the
            ' selection; for example, an item added to department 3 goes this way while department
            ' 3 or All (-1) is shown, but not while department 5 is.
            m_frmGroceryList.HandleStoreItemDelete()
        Else
            m_frmGroceryList.objCurrentStore.DeleteItem(m_lngItemID)
        End If


    End Sub
    '
    Public Sub SaveStoreItemEdit(ByVal lngItemID As Long, ByVal strOldName As String, _
    ByVal decOldPrice As Decimal, ByVal lngOldDeptID As Long, ByVal strOldPackageType As String, _
    ByVal blnOldSoldByWeight As Boolean, ByVal blnUpdateListPrice As Boolean)
        ' These are the values from before the edit, so the undo can write them back unchanged.
        m_lngItemID = lngItemID
        m_strItemName = strOldName
        m_decItemPrice = decOldPrice
        m_lngDeptID = lngOldDeptID
        m_strPackageType = strOldPackageType
        m_blnSoldByWeight = blnOldSoldByWeight
        m_blnUpdateListPrice = blnUpdateListPrice
        Me.lngLastAction = Actions.StoreItemEdit

    End Sub
    '
    Public Sub UndoStoreItemEdit()
        Dim lngListItemID As Long               'the list item id, if on list

        m_frmGroceryList.StoreItemsSelectItem(m_lngItemID)

        Dim lngStoreItemID As Long = m_lngItemID
        ' The store data is restored before the visible row is adjusted, so the row reflects the
        ' restored values.
        m_frmGroceryList.objCurrentStore.UpdateItem(lngStoreItemID, _
        m_strItemName, m_decItemPrice, m_lngDeptID, m_strPackageType, m_blnSoldByWeight)

        ' For example, if the old department 2 is restored while department 4 is shown, the row is
        ' removed. If department 2 or All (-1) is shown, the row is updated when present, or added
        ' back when the edit had moved it out of view.
        If m_lngDeptID = m_frmGroceryList.cboDepts.SelectedValue OrElse m_frmGroceryList.cboDepts.SelectedValue = -1 Then
            If m_frmGroceryList.StoreItemsItemExists(lngStoreItemID) Then
                m_frmGroceryList.StoreItemsUpdateItem(lngStoreItemID, _
                m_strItemName, m_decItemPrice, m_strPackageType)
            Else
                m_frmGroceryList.StoreItemsAddItem(lngStoreItemID, _
                m_strItemName, m_decItemPrice, m_strPackageType)
            End If
        Else
            m_frmGroceryList.StoreItemsDeleteItem(lngStoreItemID)
        End If

        ' The list row is refreshed only when the store item is on the current list. Price and
        ' totals change only if the edit had updated the list price.
        If m_frmGroceryList.objCurrentList.blnIsInList(lngStoreItemID) Then
            lngListItemID = m_frmGroceryList.objCurrentList.lngGetStoreItemListItemID(lngStoreItemID)

            Dim objListItem As CItem = m_frmGroceryList.objCurrentList.objGetItem2(lngListItemID)
            If m_blnUpdateListPrice Then
                ' The old price goes back into the list with its quantity unchanged, and the
                ' totals are recomputed to match.
                objListItem.decPrice = m_decItemPrice
                m_frmGroceryList.objCurrentList.UpdateItem(lngListItemID, objListItem.decPrice, objListItem.dblQuantity)
                m_frmGroceryList.UpdateListTotals()
            End If
            With objListItem
                m_frmGroceryList.ListItemsUpdateItem(lngStoreItemID, .lngListItemID, .strDeptName, .strName, _
                .dblQuantity, .decExtendedPrice, .strPackageType)
            End With
        End If
    End Sub
    '
    Public Sub SaveCreateNewList(ByVal lngCurrentListID As Long, ByVal lngNewListID As Long)
        m_lngLastlistID = lngCurrentListID
        m_lngNewlistID = lngNewListID
        Me.lngLastAction = Actions.CreateNewList

    End Sub
    '
    Public Sub UndoCreateNewList()
        ' The list created by the action is deleted before the list that was current is reloaded.
        m_frmGroceryList.objCurrentList.Delete(m_lngNewlistID)
        m_frmGroceryList.LoadExistingList(m_lngLastlistID)
    End Sub
    '
    Public Sub SaveLoadList(ByVal lngCurrentListID As Long)
        m_lngLastlistID = lngCurrentListID
        Me.lngLastAction = Actions.LoadList
    End Sub
    '
    Private Sub UndoLoadList()
        m_frmGroceryList.LoadExistingList(m_lngLastlistID)
    End Sub
    '
    Public Sub SaveListIncrementQuantity(ByVal lngItemID As Long)
        m_lngItemID = lngItemID
        Me.lngLastAction = Actions.ListIncrementQuantity
    End Sub
    '
    Private Sub UndoListIncrementQuantity()
        ' An increment is undone by selecting the list row and running the form's decrement
        ' handler; the decrement undo below does the reverse.
        m_frmGroceryList.ListItemsSelectItem(m_lngItemID)
        m_frmGroceryList.HandleListDecrementQuantity()
    End Sub
    '
    Public Sub SaveListDecrementQuantity(ByVal lngItemID As Long)
        m_lngItemID = lngItemID
        Me.lngLastAction = Actions.ListDecrementQuantity
    End Sub
    '
    Private Sub UndoListDecrementQuantity()
        m_frmGroceryList.ListItemsSelectItem(m_lngItemID)
        m_frmGroceryList.HandleListIncrementQuantity()
    End Sub
    '
    Public Sub SaveDeleteListItem(ByVal lngStoreItemID As Long)
        ' The store item ID is kept rather than the list item ID, because the undo re-adds the
        ' item and gets a new list item ID from AddItem.
        m_lngItemID = lngStoreItemID
        Me.lngLastAction = Actions.DeleteListItem
    End Sub
    '
    Private Sub UndoDeleteListItem()
        Dim strName As String = String.Empty
        Dim decPrice As Decimal
        Dim lngDeptID As Long
        Dim strPackageType As String = String.Empty
        Dim strDeptName As String = String.Empty
        Dim blnSoldByWeight As Boolean

        Dim lngListItemID As Long


        'get store item info
        m_frmGroceryList.objCurrentStore.GetItem(m_lngItemID, strName, decPrice, _
        lngDeptID, strPackageType, blnSoldByWeight)

        ' The department name is needed only for the display row added below.
        m_frmGroceryList.objCurrentStore.GetDepartment(lngDeptID, strDeptName)


        'add to list
        lngListItemID = m_frmGroceryList.objCurrentList.AddItem(m_lngItemID, decPrice, 1)


        'add to control
        m_frmGroceryList.ListItemsAddItemSorted(m_lngItemID, lngListItemID, strDeptName, strName, 1, _
        decPrice, strPackageType)

        'select the new item
        Me.m_frmGroceryList.ListItemsSelectItem(lngListItemID)

        m_frmGroceryList.UpdateListTotals()

    End Sub
    '
    Public Sub SaveAddItemToList(ByVal lngListItemID As Long)
        ' Here m_lngItemID holds a list item ID, which both the list data and the list control use
        ' to delete the item.
        m_lngItemID = lngListItemID
        Me.lngLastAction = Actions.AddItemToList
    End Sub
    '
    Private Sub UndoAddItemToList()
        m_frmGroceryList.objCurrentList.DeleteItem(m_lngItemID)
        m_frmGroceryList.ListItemsDeleteItem(m_lngItemID)
        m_frmGroceryList.UpdateListTotals()
    End Sub
    '
End Class
