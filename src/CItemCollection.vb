''' <summary>
''' Holds CItem objects in a CollectionBase list and adds typed access, lookups by item ID or by
''' store plus imported ID, a case-insensitive name search and in-place sorts. Every sort except
''' SortByName runs repeated adjacent-swap passes through SwapItems and stops after a pass with no
''' swap. Because a swap happens only on a strict comparison, items that compare equal keep their
''' relative order in those sorts.
''' </summary>
Public Class CItemCollection
  Inherits CollectionBase

  Default Public ReadOnly Property Item(ByVal intIndex As Integer) As CItem
    Get
      ' Casts the stored object back to CItem; an index outside 0 to Count - 1 makes the
      ' underlying list throw.
      Return CType(Me.List.Item(intIndex), CItem)
    End Get
  End Property

  Public Function ImportedItemIDExists(ByVal lngStoreID As Long, ByVal lngImportedItemID As Long) As Boolean
    For Each objItem As CItem In List
      ' Both the store ID and the imported ID must match, and the first such item ends the scan.
      If objItem.lngStoreID = lngStoreID And objItem.lngImportedItemID = lngImportedItemID Then
        Return True
      End If
    Next
    Return False
  End Function

  Public Function GetImportedItemItemID(ByVal lngStoreID As Long, ByVal lngImportedItemID As Long) As Long
    For Each objItem As CItem In List
      If objItem.lngStoreID = lngStoreID And objItem.lngImportedItemID = lngImportedItemID Then
        Return objItem.lngID
      End If
    Next
    ' 0 is returned when nothing matches, so an item whose own lngID is 0 gives the same result as
    ' a miss; ImportedItemIDExists tells the two cases apart.
    Return 0
  End Function

  Public Sub Add(ByVal lngID As Long, _
                 ByVal lngListItemID As Long, _
                 ByVal strName As String, _
                 ByVal decPrice As Decimal, _
                 ByVal dblQuantity As Double, _
                 ByVal lngDeptID As Long, _
                 ByVal strDeptName As String, _
                 ByVal strPackageType As String, _
                 ByVal blnSoldByWeight As Boolean, _
                 ByVal blnShow As Boolean, _
                 ByVal lngStoreID As Long)
    ' Forwards to the full overload with an imported item ID of 0.
    Me.Add(lngID, _
           lngListItemID, _
           strName, _
           decPrice, _
           dblQuantity, _
           lngDeptID, _
           strDeptName, _
           strPackageType, _
           blnSoldByWeight, _
           blnShow, _
           lngStoreID, _
           0)
  End Sub

  Public Sub Add(ByVal lngID As Long, _
                 ByVal lngListItemID As Long, _
                 ByVal strName As String, _
                 ByVal decPrice As Decimal, _
                 ByVal dblQuantity As Double, _
                 ByVal lngDeptID As Long, _
                 ByVal strDeptName As String, _
                 ByVal strPackageType As String, _
                 ByVal blnSoldByWeight As Boolean, _
                 ByVal blnShow As Boolean, _
                 ByVal lngStoreID As Long, _
                 ByVal lngImportedItemID As Long)
    Dim objItem As New CItem
    With objItem
      .lngID = lngID
      .lngListItemID = lngListItemID
      .strName = strName
      .decPrice = decPrice
      .dblQuantity = dblQuantity
      .lngDeptID = lngDeptID
      .strDeptName = strDeptName
      .strPackageType = strPackageType
      .blnSoldByWeight = blnSoldByWeight
      .blnShow = blnShow
      .lngStoreID = lngStoreID
      .lngImportedItemID = lngImportedItemID
    End With
    List.Add(objItem)
  End Sub

  Public Sub Add(ByVal objItem As CItem)
    ' Adds the given object itself, so the item is shared with whatever else holds a reference to
    ' it.
    List.Add(objItem)
  End Sub

  Public Function IndexOf(ByVal lngID As Long) As Integer
    Dim inti As Integer
    Dim objItem As CItem
    For inti = 0 To List.Count - 1
      objItem = Me(inti)
      ' Returns the first index whose lngID matches, or -1 when none does.
      If objItem.lngID = lngID Then
        Return inti
      End If
    Next
    Return -1
  End Function

  Public Function Contains(ByVal objitem As CItem) As Boolean
    ' Relies on CItem's Equals, which compares references unless CItem overrides it.
    Return List.Contains(objitem)
  End Function

  Public Sub SortByDeptThenName()
    Dim blnSorted As Boolean
    Dim inti As Integer
    blnSorted = False
    ' Department-name order is set first. The loop below only swaps neighbours that share
    ' lngDeptID, so it orders names inside each run of one department without moving runs relative
    ' to each other.
    Call SortByDept()
    Do While blnSorted = False
      blnSorted = True
      ' With fewer than two items this range is empty, so the first pass makes no swap and the
      ' loop ends.
      For inti = 0 To List.Count - 2
        If Me(inti).lngDeptID = Me(inti + 1).lngDeptID Then
          ' The comparison ignores case, so "apple" and "Apple" count as equal and are not
          ' swapped.
          If String.Compare(Me(inti).strName, Me(inti + 1).strName, True) > 0 Then
            Call SwapItems(inti, inti + 1)
            blnSorted = False
          End If
        End If
      Next
    Loop
  End Sub

  Public Sub SortByDept()
    Dim blnSorted As Boolean
    Dim inti As Integer

    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' UCase makes the test case-insensitive; the > on strings follows the project's Option
        ' Compare setting.
        If UCase(Me(inti).strDeptName) > UCase(Me(inti + 1).strDeptName) Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Public Sub SortByQuantity()
    Dim blnSorted As Boolean
    Dim inti As Integer

    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' The < test moves larger values forward, so quantities end highest first: 3, 5, 1 becomes
        ' 5, 3, 1 after one swap.
        If Me(inti).dblQuantity < Me(inti + 1).dblQuantity Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Public Sub SortByPrice()
    Dim blnSorted As Boolean
    Dim inti As Integer

    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' Also descending, so the highest price ends at index 0.
        If Me(inti).decPrice < Me(inti + 1).decPrice Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Public Sub SortByExtendedPrice()
    Dim blnSorted As Boolean
    Dim inti As Integer
    blnSorted = False
    Do While blnSorted = False
      blnSorted = True
      For inti = 0 To List.Count - 2
        ' Descending on decExtendedPrice, which is read from each item at comparison time.
        If Me(inti).decExtendedPrice < Me(inti + 1).decExtendedPrice Then
          Call SwapItems(inti, inti + 1)
          blnSorted = False
        End If
      Next
    Loop
  End Sub

  Private Sub SwapItems(ByVal intIndex1 As Integer, ByVal intIndex2 As Integer)
    Dim objItem As CItem
    ' Holds the first reference while its slot is overwritten. Both writes go through List, so
    ' CollectionBase's set hooks run for both slots.
    objItem = CType(List.Item(intIndex1), CItem)
    List.Item(intIndex1) = List.Item(intIndex2)
    List.Item(intIndex2) = objItem
  End Sub

  Public Function Search(ByVal searchString As String) As CItemCollection
    Dim searchResult As New CItemCollection
    For Each objItem As CItem In List
      ' Uses an ordinal, case-ignoring substring match, so an empty search string matches every
      ' item. The result holds the same CItem objects, not copies.
      If objItem.strName.IndexOf(searchString, StringComparison.OrdinalIgnoreCase) >= 0 Then searchResult.Add(objItem)
    Next
    Return searchResult
  End Function


  Private Class NameComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
      ' Casts both arguments to CItem, so any other object in the list throws; names are compared
      ' ignoring case.
      Return String.Compare(DirectCast(x, CItem).strName, DirectCast(y, CItem).strName, True)
    End Function
  End Class

  Public Sub SortByName()
    ' Sorts InnerList directly with ArrayList.Sort. That sort does not keep the order of equal
    ' names, and it bypasses CollectionBase's set hooks, unlike the swap-based sorts.
    Me.InnerList.Sort(New NameComparer)
  End Sub


End Class
