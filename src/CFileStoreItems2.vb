''' <summary>
''' Keeps item records for stores in a comma-separated text file under the application's Data
''' folder. Each line holds, in order: ID, name, price, department ID, package type, sold-by-weight
''' flag, shown flag, store ID and imported item ID. Every method works through the one FileStream
''' fs, so Open must be called first and Close last. Each method seeks before it reads or writes,
''' because the previous call can leave the position anywhere. Edits read the old line, remove it
''' with Delete and append a rebuilt line, so an edited item moves to the end of the file.
''' </summary>
Public Class CFileStoreItems2
  Private c_strDataDirectory As String
  Private Const c_strFileName As String = "StoreItems.txt"
  Private Const c_strDelimiter As String = ","
  ''' <summary>
  ''' Shared open handle to the item file. Readers and writers are wrapped around it and never
  ''' closed, since closing them would also close this stream.
  ''' </summary>
  Private fs As System.IO.FileStream

  Public Sub New()
    ' The path is built from the executable's folder, so the file location does not depend on the
    ' current directory.
    c_strDataDirectory = Application.StartupPath & "\Data\"
  End Sub

  Public Sub Open()
    ' FileMode.Open requires the file to exist and throws if it does not; nothing in this class
    ' creates it.
    fs = System.IO.File.Open(c_strDataDirectory & c_strFileName, IO.FileMode.Open)
  End Sub
  Public Sub Close()
    fs.Close()
  End Sub

  Public Function Add(ByVal strName As String, ByVal decPrice As Decimal, ByVal lngDeptID As Long, ByVal strPackageType As String, _
   ByVal blnSoldByWeight As Boolean, ByVal lngStoreID As Long, ByVal lngImportedItemID As Long) As Long
    Dim lngMaxID As Long = 0
    Dim lngID As Long = 0
    Dim lngStoreItemID As Long
    'Get next ID
    fs.Seek(0, IO.SeekOrigin.Begin)
    ' The new ID is one above the largest ID in the file, not the line count. For IDs 3, 7 and 5
    ' the result is 8, and for an empty file it is 1. Gaps left by deleted lines are not refilled,
    ' though deleting the highest ID lets that ID be issued again.
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim Line As String = .ReadLine

        lngID = CType(strFieldValue(Line, 1), Long)
        If lngID > lngMaxID Then lngMaxID = lngID
      End While
    End With
    lngStoreItemID = lngMaxID + 1

    ' The reader buffers ahead, so after the loop the stream position is not the end of the last
    ' line. Seeking to the end is what makes the new line an append.
    fs.Seek(0, IO.SeekOrigin.End)
    With New IO.StreamWriter(fs)
      ' New items are always written shown. Commas are dropped from the name and package type,
      ' and the price is written in the invariant culture, so no field splits.
      .WriteLine(CStr(lngStoreItemID) & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & Replace(strPackageType, c_strDelimiter, String.Empty) & c_strDelimiter & _
       blnSoldByWeight & c_strDelimiter & True & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
      ' Flush pushes the buffered text into fs before the unclosed writer goes out of scope;
      ' without it the line could be lost.
      .Flush()
    End With

    Return lngStoreItemID
  End Function

  Public Sub Update(ByVal lngStoreItemID As Long, ByVal strNewName As String, ByVal decNewPrice As Decimal, ByVal lngNewDeptID As Long, _
   ByVal strNewPackageType As String, ByVal blnNewSoldByWeight As Boolean)
    Dim strName As String = String.Empty
    Dim strPackageType As String = String.Empty
    Dim decPrice As Decimal
    Dim lngDeptID As Long
    Dim lngStoreID As Long
    Dim blnShow As Boolean
    Dim blnSoldByWeight As Boolean
    Dim lngImportedItemID As Long

    ' The old line is read only to keep its shown flag, store ID and imported item ID, which the
    ' caller cannot change here. If the ID is absent, these stay False and 0 and a new line is
    ' still appended.
    GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)

    ' Delete removes every line with this ID, so duplicates collapse into the single line written
    ' below.
    Delete(lngStoreItemID)

    'Add back
    fs.Seek(0, IO.SeekOrigin.End)
    ' The rebuilt line goes to the end of the file, so item order in the file changes with each
    ' update.
    With New IO.StreamWriter(fs)
      .WriteLine(CStr(lngStoreItemID) & c_strDelimiter & Replace(strNewName, c_strDelimiter, String.Empty) & c_strDelimiter & decNewPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngNewDeptID & c_strDelimiter & Replace(strNewPackageType, c_strDelimiter, String.Empty) & c_strDelimiter & _
       blnNewSoldByWeight & c_strDelimiter & blnShow & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
      .Flush()
    End With
  End Sub

  Public Sub Delete(ByVal lngStoreItemID As Long)
    Dim Line As String = String.Empty
    Dim objNewList As New System.Text.StringBuilder

    'Create list excluding deleted item
    fs.Seek(0, IO.SeekOrigin.Begin)
    ' Every line whose first field is not this ID is kept, in file order, each ending with
    ' AppendLine's newline. An ID that is not present leaves the content the same, though the
    ' whole file is still rewritten.
    With New System.IO.StreamReader(fs)
      Do While .Peek <> -1
        Line = .ReadLine
        If CType(strFieldValue(Line, 1), Long) <> lngStoreItemID Then objNewList.AppendLine(Line)
      Loop
    End With

    'Delete all of the old data
    fs.SetLength(0)

    'Write the new data
    fs.Seek(0, IO.SeekOrigin.Begin)
    ' Truncating and then seeking to the start makes the shorter list replace the old content,
    ' instead of leaving old bytes past its end.
    With New IO.StreamWriter(fs)
      .Write(objNewList.ToString)
      .Flush()
    End With
  End Sub

  ''' <summary>
  ''' Overload for callers that do not need the imported item ID; it forwards to the full version
  ''' and discards that value.
  ''' </summary>
  Public Sub GetItem(ByVal lngStoreItemID As Long, ByRef strName As String, ByRef decPrice As Decimal, ByRef lngDeptID As Long, ByRef strPackageType As String, ByRef blnSoldByWeight As Boolean, ByRef blnShow As Boolean, ByRef lngStoreID As Long)
    Dim lngImportedItemID As Long = 0
    GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
  End Sub
  ''' <summary>
  ''' Scans from the start and fills the ByRef arguments from the first line whose ID matches, then
  ''' stops. When no line matches, every argument keeps the value the caller passed in.
  ''' </summary>
  Public Sub GetItem(ByVal lngStoreItemID As Long, ByRef strName As String, ByRef decPrice As Decimal, ByRef lngDeptID As Long, ByRef strPackageType As String, ByRef blnSoldByWeight As Boolean, ByRef blnShow As Boolean, ByRef lngStoreID As Long, ByRef lngImportedItemID As Long)
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim Line As String = .ReadLine

        If CType(strFieldValue(Line, 1), Long) = lngStoreItemID Then
          strName = strFieldValue(Line, 2)
          ' Prices are parsed with the invariant culture, matching how Add and Update write them,
          ' so the decimal separator reads the same under any machine locale.
          decPrice = Decimal.Parse(strFieldValue(Line, 3), CultureInfo.InvariantCulture)
          lngDeptID = CType(strFieldValue(Line, 4), Long)
          strPackageType = strFieldValue(Line, 5)
          blnSoldByWeight = CType(strFieldValue(Line, 6), Boolean)
          blnShow = CType(strFieldValue(Line, 7), Boolean)
          lngStoreID = CType(strFieldValue(Line, 8), Long)
          ' An empty ninth field is read as imported item ID 0 instead of being passed to the Long
          ' conversion.
          If strFieldValue(Line, 9) = String.Empty Then
            lngImportedItemID = 0
          Else
            lngImportedItemID = CType(strFieldValue(Line, 9), Long)
          End If
          Exit While
        End If
      End While
    End With
  End Sub

  ''' <summary>
  ''' Returns the sold-by-weight flag of the first line with this ID, or False when no line has it.
  ''' </summary>
  Public Function IsItemSoldByWeight(ByVal lngStoreItemID As Long) As Boolean
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim Line As String = .ReadLine

        If CType(strFieldValue(Line, 1), Long) = lngStoreItemID Then
          Return CType(strFieldValue(Line, 6), Boolean)
        End If
      End While
    End With
    Return False
  End Function

  ''' <summary>
  ''' Builds CItem objects, in file order, for lines that match both department and store and are
  ''' marked shown. AndAlso stops testing later fields as soon as one test fails.
  ''' </summary>
  Public Function GetStoreDeptItemsShown(ByVal lngStoreID As Long, ByVal lngDeptID As Long) As CItemCollection
    Dim objNewItem As CItem
    Dim objReader As IO.StreamReader
    Dim strImportedItemID As String = String.Empty
    Dim colItems As New CItemCollection

    fs.Seek(0, IO.SeekOrigin.Begin)
    objReader = New IO.StreamReader(fs)
    While objReader.Peek <> -1
      Dim Line As String = objReader.ReadLine

      'If this is an item in the dept' & store and marked shown
      If CType(strFieldValue(Line, 4), Long) = lngDeptID AndAlso CType(strFieldValue(Line, 7), Boolean) _
       AndAlso CType(strFieldValue(Line, 8), Long) = lngStoreID Then

        'Top add it to the collection
        objNewItem = New CItem
        objNewItem.lngID = CType(strFieldValue(Line, 1), Long)
        objNewItem.strName = strFieldValue(Line, 2)
        objNewItem.decPrice = Decimal.Parse(strFieldValue(Line, 3), CultureInfo.InvariantCulture)
        ' Department, store and shown flag come from the parameters and the filter rather than the
        ' line, since a line only gets here when they match.
        objNewItem.lngDeptID = lngDeptID
        objNewItem.strPackageType = strFieldValue(Line, 5)
        objNewItem.blnSoldByWeight = CType(strFieldValue(Line, 6), Boolean)
        objNewItem.blnShow = True
        objNewItem.lngStoreID = lngStoreID

        strImportedItemID = strFieldValue(Line, 9)
        If strImportedItemID = String.Empty Then
          objNewItem.lngImportedItemID = 0
        Else
          objNewItem.lngImportedItemID = CType(strImportedItemID, Long)
        End If

        colItems.Add(objNewItem)
      End If

    End While

    Return colItems
  End Function

  ''' <summary>
  ''' Sets blnSoldByWeight on the collection's items from their lines, in one pass over the file.
  ''' The counter i counts matched lines and ends the read once it reaches items.Count. For items 4
  ''' and 9 and a file ordered 9, 2, 4, 11, the read stops after the line for 4. An empty collection
  ''' reads nothing, and for each line only the first item with that ID is updated, because of Exit
  ''' For.
  ''' </summary>
  Public Sub DecorateItemsSoldByWeight(ByRef items As CItemCollection)
    Dim i As Integer = 0
    Dim lngItemID As Long
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek() <> -1 And i < items.Count
        Dim Line As String = .ReadLine
        lngItemID = CType(strFieldValue(Line, 1), Long)

        For Each objItem As CItem In items
          If objItem.lngID = lngItemID Then
            objItem.blnSoldByWeight = CType(strFieldValue(Line, 6), Boolean)
            i = i + 1
            Exit For
          End If
        Next
      End While
    End With
  End Sub

  ''' <summary>
  ''' Returns the IDs of shown items for the store, sorted ascending, or Nothing when there are
  ''' none, so callers must check for Nothing before using the array.
  ''' </summary>
  Public Function a_GetStoreItemIDsShown(ByVal lngStoreID As Long) As Long()
    Dim arrItemIDs() As Long = Nothing
    Dim i As Integer = 0

    'Loop through the list, retrieving store item ids shown
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim lngStoreItemID As Long
        Dim Line As String = .ReadLine

        ' And does not short-circuit, so the store field is parsed even on lines that are not
        ' shown.
        If CType(strFieldValue(Line, 7), Boolean) And CType(strFieldValue(Line, 8), Long) = lngStoreID Then
          lngStoreItemID = CType(strFieldValue(Line, 1), Long)
          ' ReDim Preserve grows the array by one element per match, copying it each time.
          ReDim Preserve arrItemIDs(i)
          arrItemIDs(i) = lngStoreItemID
          i = i + 1
        End If
      End While
    End With

    'Sort
    If Not arrItemIDs Is Nothing Then Array.Sort(arrItemIDs)

    Return arrItemIDs
  End Function
  ''' <summary>
  ''' Returns the IDs of all items for the store, shown or hidden, in file order and unsorted, or
  ''' Nothing when the store has none.
  ''' </summary>
  Public Function a_GetStoreItemIDs(ByVal lngStoreID As Long) As Long()
    Dim arrItemIDs() As Long = Nothing
    Dim i As Integer = 0

    'Loop through the list, retrieving store item ids
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim lngStoreItemID As Long
        Dim Line As String = .ReadLine

        If CType(strFieldValue(Line, 8), Long) = lngStoreID Then
          lngStoreItemID = CType(strFieldValue(Line, 1), Long)
          ReDim Preserve arrItemIDs(i)
          arrItemIDs(i) = lngStoreItemID
          i = i + 1
        End If
      End While
    End With

    Return arrItemIDs
  End Function

  ''' <summary>
  ''' Works like a_GetStoreItemIDsShown with an added department filter; the result is sorted
  ''' ascending, or Nothing when there is no match.
  ''' </summary>
  Public Function a_GetStoreDeptItemIDsShown(ByVal lngStoreID As Long, ByVal lngDeptID As Long) As Long()
    Dim arrItems() As Long = Nothing
    Dim i As Integer = 0

    'Loop through the list, retrieving store item ids shown matching params
    fs.Seek(0, IO.SeekOrigin.Begin)
    With New IO.StreamReader(fs)
      While .Peek <> -1
        Dim lngStoreItemID As Long
        Dim Line As String = .ReadLine

        If CType(strFieldValue(Line, 7), Boolean) And CType(strFieldValue(Line, 4), Long) = lngDeptID And CType(strFieldValue(Line, 8), Long) = lngStoreID Then
          lngStoreItemID = CType(strFieldValue(Line, 1), Long)
          ReDim Preserve arrItems(i)
          arrItems(i) = lngStoreItemID
          i = i + 1
        End If
      End While
    End With

    'Sort
    If Not arrItems Is Nothing Then Array.Sort(arrItems)

    Return arrItems
  End Function

  ''' <summary>
  ''' Rewrites the item's line with the shown flag True, keeping every other field; as with Update,
  ''' the line moves to the end of the file. If the ID is absent, a line is still appended with
  ''' default values.
  ''' </summary>
  Public Sub Show(ByVal lngStoreItemID As Long)
    Dim strName As String = String.Empty
    Dim strPackageType As String = String.Empty
    Dim decPrice As Decimal
    Dim lngDeptID As Long
    Dim lngStoreID As Long
    Dim blnShow As Boolean
    Dim blnSoldByWeight As Boolean
    Dim lngImportedItemID As Long

    GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
    Delete(lngStoreItemID)

    'Add back
    fs.Seek(0, IO.SeekOrigin.End)
    With New IO.StreamWriter(fs)
      ' Name and package type are written back as read, without the comma removal done in Add and
      ' Update.
      .WriteLine(CStr(lngStoreItemID) & c_strDelimiter & strName & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & strPackageType & c_strDelimiter & _
       blnSoldByWeight & c_strDelimiter & True & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
      .Flush()
    End With
  End Sub
  ''' <summary>
  ''' Mirror of Show that writes the shown flag as False. This drops the item from the shown lists
  ''' while it still appears in a_GetStoreItemIDs.
  ''' </summary>
  Public Sub Hide(ByVal lngStoreItemID As Long)
    Dim strName As String = String.Empty
    Dim strPackageType As String = String.Empty
    Dim decPrice As Decimal
    Dim lngDeptID As Long
    Dim lngStoreID As Long
    Dim blnShow As Boolean
    Dim blnSoldByWeight As Boolean
    Dim lngImportedItemID As Long

    GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
    Delete(lngStoreItemID)

    'Add back
    fs.Seek(0, IO.SeekOrigin.End)
    With New IO.StreamWriter(fs)
      .WriteLine(CStr(lngStoreItemID) & c_strDelimiter & strName & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & strPackageType & c_strDelimiter & _
       blnSoldByWeight & c_strDelimiter & False & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
      .Flush()
    End With
  End Sub
End Class
