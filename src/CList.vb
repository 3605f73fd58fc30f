' Represents one stored list record (name, date, tax rate and store ID) together with its line
' items. The line items live in the CFileListItems2 object passed to the constructor, while item
' details such as name, department and sold-by-weight come from the CFileStoreItems2 object. The
' list record itself is read, created, updated and deleted through a new CFileLists object in each
' call. Most item methods start from the line-item IDs for lngID, so Load or lngCreateNew must set
' that ID first. Totals are derived on every read rather than stored.
Option Explicit On


Public Class CList
  'Declare the member variables
  Private m_lngID As Long
  Private m_strName As String
  Private m_datDate As Date
  Private m_dblTaxRate As Double
  Private m_lngStoreID As Long
  ''' <summary>
  ''' Supplied by the constructor and used for every line-item read and write.
  ''' </summary>
  Private objFileListItems As CFileListItems2
  ''' <summary>
  ''' Supplied by the constructor; source of each item's department, name and sold-by-weight flag.
  ''' </summary>
  Private objFileStoreItems As CFileStoreItems2


  Public ReadOnly Property lngID() As Long
    Get
      Return m_lngID
    End Get
  End Property

  Public ReadOnly Property strLongName() As String
    Get
      ' The & operator turns the Date into text in the current culture's format, then adds a space
      ' and the name.
      Return Me.datDate & " " & Me.strName
    End Get
  End Property

  Public Property strName() As String
    Get
      Return m_strName
    End Get
    Set(ByVal value As String)
      m_strName = value
    End Set
  End Property
  Public Property datDate() As Date
    Get
      Return m_datDate
    End Get
    Set(ByVal Value As Date)
      m_datDate = Value
    End Set
  End Property
  Public Property dblTaxRate() As Double
    Get
      Return m_dblTaxRate
    End Get
    Set(ByVal Value As Double)
      m_dblTaxRate = Value
    End Set
  End Property
  Public ReadOnly Property lngStoreID() As Long
    Get
      Return m_lngStoreID
    End Get
  End Property
  Public ReadOnly Property lngItemCount() As Long
    Get
      Dim lngCount As Long
      Dim lngListItemIDs() As Long
      Dim inti As Integer

      lngCount = 0
      ' Each line item adds its own count from GetItemItemCount, which reads both the line item
      ' and its store record; a Nothing ID array gives 0.
      lngListItemIDs = a_GetListItemIDs()
      If Not lngListItemIDs Is Nothing Then
        For inti = 0 To lngListItemIDs.Length - 1
          lngCount += Me.GetItemItemCount(lngListItemIDs(inti))
        Next
      End If
      Return lngCount
    End Get
  End Property

  Public ReadOnly Property decSubTotal() As Decimal
    Get
      Dim decSum As Decimal
      Dim lngListItemIDs() As Long
      Dim inti As Integer

      decSum = 0
      lngListItemIDs = a_GetListItemIDs()
      If Not lngListItemIDs Is Nothing Then
        For inti = 0 To lngListItemIDs.Length - 1
          decSum += Me.decItemExtendedPrice(lngListItemIDs(inti))
        Next
      End If
      ' Unrounded extended prices are summed and rounded once at the end. Math.Round's default
      ' rounds half to even, so a sum of 1.005 gives 1.00.
      Return Math.Round(decSum, 2)
    End Get
  End Property

  Public ReadOnly Property decTax() As Decimal
    Get
      ' In VB, Decimal times Double yields Double, so CDec converts back before rounding. A
      ' subtotal of 12.50 at rate 0.07 gives 0.875, which rounds half to even to 0.88.
      Return Math.Round(CDec(Me.decSubTotal() * Me.dblTaxRate), 2)
    End Get
  End Property


  Public ReadOnly Property decTotal() As Decimal
    Get
      ' Reading decSubTotal here and again inside decTax walks all line items twice. GetListTotals
      ' computes its figures from a single item load.
      Return Me.decSubTotal + Me.decTax
    End Get
  End Property

  Public Sub New(ByVal fileListItems As CFileListItems2, ByVal fileStoreItems As CFileStoreItems2)
    objFileListItems = fileListItems
    objFileStoreItems = fileStoreItems
  End Sub

  Public Sub GetListTotals(ByRef decSubTotalOut As Decimal, _
                           ByRef decTaxOut As Decimal, _
                           ByRef decTotalOut As Decimal, _
                           ByRef lngItemCountOut As Long)
    Dim decSubTotal As Decimal
    decSubTotal = 0
    Dim lngItemCount As Long
    lngItemCount = 0

    Dim objStore = New CStore(objFileStoreItems)
    ' Loads this list's items once. CStore.DecorateItemSoldByWeight runs on them before the loop
    ' reads blnSoldByWeight.
    Dim objItems As CItemCollection = objFileListItems.GetListItems(Me.lngID)
    objStore.DecorateItemSoldByWeight(objItems)
    For Each objItem As CItem In objItems
      ' Decimal times Double gives Double, which is converted back for each item; the sum is
      ' rounded only after the loop.
      decSubTotal += CDec(objItem.decPrice * objItem.dblQuantity)
      If objItem.blnSoldByWeight Then
        lngItemCount += 1
      Else
        ' Counted items add their quantity through CLng, which rounds half to even: 2.5 adds 2 and
        ' 3.5 adds 4. Sold-by-weight items add 1 whatever their quantity.
        lngItemCount += CLng(objItem.dblQuantity)
      End If
    Next

    decSubTotalOut = Math.Round(decSubTotal, 2)
    ' Tax is taken from the already rounded subtotal, as decTax does.
    decTaxOut = Math.Round(CDec(decSubTotalOut * Me.dblTaxRate), 2)
    decTotalOut = decSubTotalOut + decTaxOut
    lngItemCountOut = lngItemCount
  End Sub

  Public Sub Load(ByVal lngListID As Long)
    Dim strName As String
    Dim datDate As Date
    Dim dblTaxRate As Double
    Dim lngStoreID As Long
    Dim objFileLists As New CFileLists()
    strName = String.Empty
    ' strName is set before the ByRef call, while the other outputs start at their type defaults.
    objFileLists.GetList(lngListID, strName, datDate, dblTaxRate, lngStoreID)
    objFileLists = Nothing
    m_lngID = lngListID
    Me.strName = strName
    Me.datDate = datDate
    Me.dblTaxRate = dblTaxRate
    ' The store ID goes straight to the field because lngStoreID has no setter.
    m_lngStoreID = lngStoreID
  End Sub

  ''' <summary>
  ''' Creates the record from an empty name, the default Date and a zero rate, then copies those
  ''' locals and the store ID into this object.
  ''' </summary>
  Public Function lngCreateNew(ByVal lngStoreID As Long) As Long
    Dim strName As String
    Dim datDate As Date
    Dim dblTaxRate As Double
    Dim objFileLists As New CFileLists()
    Dim lngListID As Long
    strName = String.Empty
    ' The ID that Add returns becomes m_lngID, so this object's item methods then address the new
    ' list.
    lngListID = objFileLists.Add(strName, datDate, dblTaxRate, lngStoreID)
    objFileLists = Nothing
    m_lngID = lngListID
    m_lngStoreID = lngStoreID
    Me.strName = strName
    Me.datDate = datDate
    Me.dblTaxRate = dblTaxRate
    Return lngListID
  End Function

  Public Sub Save()
    Dim objFileLists As New CFileLists()
    ' Only name, date and tax rate are written for the current lngID. The store ID is not passed,
    ' so Save leaves it unchanged.
    objFileLists.Update(Me.lngID, strName, datDate, dblTaxRate)
  End Sub

  Public Sub Delete(ByVal lngListID As Long)
    Dim lngListItemIDs() As Long
    ' Uses the lngListID argument, not this object's lngID. Each line item of that list is deleted
    ' before the list record itself.
    lngListItemIDs = objFileListItems.a_GetListItemIDs(lngListID)
    If Not lngListItemIDs Is Nothing Then
      Dim inti As Integer
      For inti = 0 To lngListItemIDs.Length - 1
        objFileListItems.Delete(lngListItemIDs(inti))
      Next
    End If

    Dim objFileLists As New CFileLists()
    objFileLists.Delete(lngListID)
    objFileLists = Nothing
  End Sub

  Public Function AddItem(ByVal lngItemID As Long, _
                          ByVal decPrice As Decimal, _
                          ByVal dblQuantity As Double) As Long
    ' Files the new line item under this object's lngID and returns the ID the storage layer
    ' assigns.
    Return objFileListItems.Add(Me.lngID, _
                                lngItemID, _
                                decPrice, _
                                dblQuantity)
  End Function

  Public Sub UpdateItem(ByVal lngListItemID As Long, _
                        ByVal decNewPrice As Decimal, _
                        ByVal dblNewQuantity As Double)
    objFileListItems.Update(lngListItemID, decNewPrice, dblNewQuantity)
  End Sub

  Public Sub UpdateItem(ByVal lngListItemID As Long, _
                        ByVal lngListID As Long, _
                        ByVal lngItemID As Long, _
                        ByVal decNewPrice As Decimal, _
                        ByVal dblNewQuantity As Double)
    ' This overload can also move the line item to another list or point it at another store item.
    objFileListItems.Update(lngListItemID, lngListID, lngItemID, _
                            decNewPrice, dblNewQuantity)
  End Sub
  Public Sub GetItem(ByVal lngListItemID As Long, _
                     ByRef lngItemID As Long, _
                     ByRef decPrice As Decimal, _
                     ByRef dblQuantity As Double)
    Dim lngListID As Long
    ' The stored list ID is read into a local and discarded.
    objFileListItems.GetItem(lngListItemID, lngListID, _
                             lngItemID, decPrice, dblQuantity)
  End Sub

  Public Function GetItemItemCount(ByVal lngListItemID As Long) As Long
    Dim objItem As New CItem
    Dim objStore As New CStore(objFileStoreItems)
    Dim decPrice As Decimal
    Dim lngDeptID As Long
    Dim lngListID As Long
    Dim strName As String = String.Empty
    Dim strPackageType As String = String.Empty
    Dim blnSoldByWeight As Boolean

    ' objItem only carries the store item ID, price and quantity read back from the line item.
    Call objFileListItems.GetItem(lngListItemID, _
                                  lngListID, _
                                  objItem.lngID, _
                                  objItem.decPrice, _
                                  objItem.dblQuantity)
    ' Only blnSoldByWeight is used from the store record; the other outputs are scratch.
    Call objStore.GetItem(objItem.lngID, strName, decPrice, lngDeptID, _
                          strPackageType, blnSoldByWeight)
    If blnSoldByWeight Then
      Return 1
    Else
      ' A sold-by-weight item counts as 1 regardless of quantity. Otherwise CLng rounds half to
      ' even, so 1.5 gives 2 and 2.5 also gives 2.
      Return CLng(objItem.dblQuantity)
    End If
  End Function

  Public Function objGetItem2(ByVal lngListItemID As Long) As CItem
    Dim objItem As New CItem
    Dim objStore As New CStore(objFileStoreItems)

    ' Price and quantity come from the line item, so the result carries the list price, not the
    ' store price.
    Call objFileListItems.GetItem(lngListItemID, _
                                  objItem.lngListID, _
                                  objItem.lngID, _
                                  objItem.decPrice, _
                                  objItem.dblQuantity)
    ' CStore.objGetItem2 supplies the descriptive fields copied below.
    Dim objStoreItem As CItem = objStore.objGetItem2(objItem.lngID)
    objItem.blnShow = objStoreItem.blnShow
    objItem.blnSoldByWeight = objStoreItem.blnSoldByWeight
    objItem.lngDeptID = objStoreItem.lngDeptID
    objItem.lngListItemID = lngListItemID
    objItem.strPackageType = objStoreItem.strPackageType
    objItem.strDeptName = objStoreItem.strDeptName
    objItem.strName = objStoreItem.strName
    Return objItem
  End Function

  Private Function a_GetListItemIDs() As Long()
    ' Fetches the line-item IDs for this object's lngID; callers check the array for Nothing
    ' before looping.
    Return objFileListItems.a_GetListItemIDs(lngID)
  End Function

  Public Sub DeleteItem(ByVal lngListItemID As Long)
    objFileListItems.Delete(lngListItemID)
  End Sub

  Public Function decItemExtendedPrice(ByVal lngListItemID As Long) As Decimal
    Dim decPrice As Decimal
    Dim dblQuantity As Double
    Dim lngItemID As Long
    GetItem(lngListItemID, lngItemID, decPrice, dblQuantity)
    ' Returns an unrounded value: 1.99 × 3 passes through Double and comes back as 5.97. Rounding
    ' happens only in the totals.
    Return CDec(decPrice * dblQuantity)
  End Function

  Public Function objGetDepartments() As CDepartmentCollection
    Dim objDepartments As New CDepartmentCollection
    Dim objFileDepartments As New CFileDepartments()
    Dim strName As String = String.Empty
    Dim lngItemID, lngDeptID, lngID As Long
    Dim decPrice As Decimal
    Dim dblQuantity As Double
    Dim lngListItemIDs() As Long
    Dim inti As Integer
    Dim blnShow As Boolean
    Dim lngStoreID, lngImportedDeptID As Long

    'Get list of ListItemIDs  
    lngListItemIDs = a_GetListItemIDs()

    If Not lngListItemIDs Is Nothing Then
      For inti = 0 To lngListItemIDs.Length - 1
        lngID = lngListItemIDs(inti)
        GetItem(lngID, lngItemID, decPrice, dblQuantity)
        ' The department comes from the store item, not the line item. Each distinct department is
        ' fetched and added once, in order of first appearance.
        lngDeptID = lngGetStoreItemDeptID(lngItemID)
        If Not blnDeptExists(lngDeptID, objDepartments) Then
          objFileDepartments.GetDepartment(lngDeptID, strName, blnShow, lngStoreID, lngImportedDeptID)
          objDepartments.Add(lngDeptID, strName, blnShow, lngStoreID, lngImportedDeptID)
        End If
      Next
    End If
    Return objDepartments
  End Function

  Public Function objGetDeptItems(ByVal lngDeptID As Long) As CItemCollection
    Dim lngItemID, lngID, lngItemDeptID As Long
    Dim decPrice, decStorePrice As Decimal
    Dim dblQuantity As Double
    Dim lngListItemIDs() As Long
    Dim inti As Integer
    Dim blnSoldByWeight, blnShow, blnDeptShow As Boolean
    Dim lngDeptStoreID, lngStoreID, lngImportedDeptID As Long
    Dim strItemName As String = String.Empty
    Dim strDeptName, strPackageType As String
    strDeptName = String.Empty
    strPackageType = String.Empty
    Dim objItems As New CItemCollection
    Dim objFileDepartments As New CFileDepartments()
    'Get list of ListItemIDs  
    lngListItemIDs = a_GetListItemIDs()

    If Not lngListItemIDs Is Nothing Then
      For inti = 0 To lngListItemIDs.Length - 1
        lngID = lngListItemIDs(inti)
        GetItem(lngID, lngItemID, decPrice, dblQuantity)
        lngItemDeptID = lngGetStoreItemDeptID(lngItemID)
        ' Filters on the store item's department; the store GetItem call below then writes
        ' lngItemDeptID again.
        If lngItemDeptID = lngDeptID Then
          objFileStoreItems.GetItem(lngItemID, strItemName, _
                                    decStorePrice, lngItemDeptID, strPackageType, _
                                    blnSoldByWeight, blnShow, lngStoreID)
          objFileDepartments.GetDepartment(lngItemDeptID, strDeptName, _
                                           blnDeptShow, lngDeptStoreID, lngImportedDeptID)
          ' decPrice is the list price from GetItem, and decStorePrice only fills an output slot.
          ' This Add overload leaves the imported item ID at 0.
          objItems.Add(lngItemID, lngID, strItemName, decPrice, _
                       dblQuantity, lngItemDeptID, strDeptName, strPackageType, _
                       blnSoldByWeight, blnShow, lngStoreID)
        End If
      Next
    End If
    Return objItems

  End Function

  Public Function objGetAllItems() As CItemCollection

    Dim objItems As New CItemCollection
    Dim lngItemID, lngDeptID, lngID As Long
    Dim decPrice, decStorePrice As Decimal
    Dim dblQuantity As Double
    Dim strItemName As String
    Dim lngListItemIDs() As Long
    Dim inti As Integer
    Dim blnSoldByWeight, blnShow, blnDeptShow As Boolean
    Dim lngDeptStoreID, lngStoreID, lngImportedDeptID As Long
    strItemName = String.Empty
    Dim strPackageType As String = String.Empty
    Dim strDeptName As String = String.Empty
    Dim objFileDepartments As New CFileDepartments()

    'Get list of ListItemIDs  
    lngListItemIDs = Me.a_GetListItemIDs()

    If Not lngListItemIDs Is Nothing Then
      For inti = 0 To lngListItemIDs.Length - 1
        lngID = lngListItemIDs(inti)
        GetItem(lngID, lngItemID, decPrice, dblQuantity)
        ' The store record is read twice per item: once here for the department, and again below
        ' for the other fields.
        lngDeptID = lngGetStoreItemDeptID(lngItemID)
        objFileStoreItems.GetItem(lngItemID, strItemName, _
                        decStorePrice, lngDeptID, strPackageType, _
                        blnSoldByWeight, blnShow, lngStoreID)
        objFileDepartments.GetDepartment(lngDeptID, strDeptName, _
                                         blnDeptShow, lngDeptStoreID, _
                                         lngImportedDeptID)
        ' Items are added in the order the IDs came back, each with the list's own price and
        ' quantity.
        objItems.Add(lngItemID, lngID, strItemName, _
                     decPrice, dblQuantity, lngDeptID, strDeptName, _
                     strPackageType, blnSoldByWeight, blnShow, lngStoreID)
      Next
    End If
    Return objItems

  End Function

  Private Function blnDeptExists(ByVal lngDepartmentID As Long, _
                                 ByVal objDepartments As CDepartmentCollection) As Boolean
    Dim blnExists As Boolean = False
    ' Linear scan over the departments gathered so far; it stops at the first match.
    For Each objDepartment As CDepartment In objDepartments
      If objDepartment.lngID = lngDepartmentID Then
        blnExists = True
        Exit For
      End If
    Next
    Return blnExists
  End Function

  Private Function lngGetStoreItemDeptID(ByVal lngStoreItemID As Long) As Long
    Dim lngDeptID As Long
    Dim blnSoldByWeight As Boolean
    Dim blnShow As Boolean
    Dim lngStoreID As Long
    Dim decPrice As Decimal

    Dim strName As String = String.Empty
    Dim strPackageType As String = String.Empty
    ' Reads the full store record but keeps only the department ID.
    objFileStoreItems.GetItem(lngStoreItemID, strName, decPrice, _
                              lngDeptID, strPackageType, _
                              blnSoldByWeight, blnShow, lngStoreID)
    Return lngDeptID
  End Function

  Public Function blnIsInList(ByVal lngStoreItemID As Long) As Boolean
    Dim lngListItemIDs() As Long
    Dim inti As Integer
    Dim blnFound As Boolean
    Dim lngListItemID As Long
    Dim lngItemID As Long
    Dim decPrice As Decimal
    Dim dblQuantity As Double


    blnFound = False

    lngListItemIDs = a_GetListItemIDs()
    If Not lngListItemIDs Is Nothing Then
      For inti = 0 To lngListItemIDs.Length - 1
        lngListItemID = lngListItemIDs(inti)
        GetItem(lngListItemID, lngItemID, decPrice, dblQuantity)
        ' Stops at the first line item whose store item ID matches.
        If lngItemID = lngStoreItemID Then
          blnFound = True
          Exit For
        End If
      Next
    End If

    Return blnFound
  End Function

  Public Function lngGetStoreItemListItemID(ByVal lngStoreItemID As Long) As Long
    Dim lngListItemIDs() As Long
    Dim inti As Integer
    Dim lngListItemID As Long
    Dim lngItemID As Long
    Dim decPrice As Decimal
    Dim dblQuantity As Double


    lngListItemIDs = a_GetListItemIDs()
    If Not lngListItemIDs Is Nothing Then
      For inti = 0 To lngListItemIDs.Length - 1
        lngListItemID = lngListItemIDs(inti)
        GetItem(lngListItemID, lngItemID, decPrice, dblQuantity)
        If lngItemID = lngStoreItemID Then
          Return lngListItemID
        End If
      Next
    End If
    ' Returns 0 when the store item is not on this list.
    Return 0
  End Function

End Class
