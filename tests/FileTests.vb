''' <summary>
''' The CFile* classes: their comma-separated lines read through strFieldValue, ID numbering, and
''' the delete-then-append rewrite.
''' </summary>
Public Class FileTests
    Inherits DataTest

    ''' <summary>
    ''' A store line as Add writes it has no fourth field, read as imported ID 0; an options line
    ''' splits at "=".
    ''' </summary>
    <Fact>
    Public Sub FieldValue_ReadsTheFilesOwnLines()
        Dim objFileStores As New CFileStores
        Dim lngID As Long = objFileStores.Add("Corner")
        Dim strName As String = String.Empty
        Dim blnShow As Boolean
        Dim lngImportedStoreID As Long = 99
        objFileStores.GetStore(lngID, strName, blnShow, lngImportedStoreID)
        Assert.Equal("Corner", strName)
        Assert.True(blnShow)
        Assert.Equal(0, lngImportedStoreID)

        objFileStores.Update(lngID, "Corner Market", 12)
        objFileStores.GetStore(lngID, strName, blnShow, lngImportedStoreID)
        Assert.Equal("Corner Market", strName)
        Assert.Equal(12, lngImportedStoreID)
        ' Hiding and showing a store keeps the store ID it was imported from.
        objFileStores.Hide(lngID)
        objFileStores.GetStore(lngID, strName, blnShow, lngImportedStoreID)
        Assert.Equal(New Object() {False, 12L}, New Object() {blnShow, lngImportedStoreID})
        objFileStores.Show(lngID)
        objFileStores.GetStore(lngID, strName, blnShow, lngImportedStoreID)
        Assert.Equal(New Object() {True, 12L}, New Object() {blnShow, lngImportedStoreID})

        Dim objOptions As New COptions
        objOptions.SaveOption("TaxRate", "0.0825")
        Assert.Equal("0.0825", objOptions.GetOption("TaxRate"))
        Assert.Equal(String.Empty, objOptions.GetOption("LargePrint"))
    End Sub

    ''' <summary>
    ''' New IDs are the highest plus one; Update deletes and appends, keeping the ID but moving the
    ''' line to the end; a deleted highest ID is handed out again.
    ''' </summary>
    <Fact>
    Public Sub FileIDs_HighestPlusOne_UpdateMovesTheLineToTheEnd()
        Dim objFileLists As New CFileLists
        Assert.Equal(1, objFileLists.Add("A", #1/1/2026#, 0.08, 7))
        Assert.Equal(2, objFileLists.Add("B", #1/2/2026#, 0.08, 7))
        Assert.Equal(3, objFileLists.Add("C", #1/3/2026#, 0.08, 7))
        objFileLists.Update(1, "A2", #1/4/2026#, 0.05)
        Dim lines() As String = File.ReadAllLines(Path.Combine(DataDirectory, "Lists.txt"))
        Assert.Equal(New String() {"2", "3", "1"}, lines.Select(Function(l) strFieldValue(l, 1)).ToArray())
        Assert.Equal("7", strFieldValue(lines(2), 5))
        objFileLists.Delete(3)
        Assert.Equal(3, objFileLists.Add("D", #1/5/2026#, 0.08, 7))

        ' The item files share one open stream; the same rules hold there.
        Dim lngFirst As Long = objFileListItems.Add(1, 10, 1.5D, 2)
        Dim lngSecond As Long = objFileListItems.Add(1, 11, 2.5D, 1)
        Assert.Equal(lngFirst + 1, lngSecond)
        objFileListItems.Update(lngFirst, 1.75D, 3)
        Dim lngListID, lngItemID As Long
        Dim decPrice As Decimal
        Dim dblQuantity As Double
        objFileListItems.GetItem(lngFirst, lngListID, lngItemID, decPrice, dblQuantity)
        Assert.Equal(New Object() {1L, 10L, 1.75D, 3.0}, New Object() {lngListID, lngItemID, decPrice, dblQuantity})
        Assert.Equal(New Long() {lngFirst, lngSecond}, objFileListItems.a_GetListItemIDs(1))
        objFileListItems.Delete(lngSecond)
        Assert.Equal(lngSecond, objFileListItems.Add(1, 12, 1D, 1))
    End Sub

    ''' <summary>
    ''' Every line keeps its fields where a name holds a comma, which is dropped, and where the
    ''' culture writes a decimal comma, as de-DE does: numbers are written and read back in the
    ''' invariant culture.
    ''' </summary>
    <Fact>
    Public Sub Lines_KeepTheirFields_WithCommasInNamesAndADecimalCommaCulture()
        InCulture("de-DE",
            Sub()
                Dim objFileStores As New CFileStores
                Dim lngStoreID As Long = objFileStores.Add("Corner, Market")
                Dim strName As String = String.Empty
                Dim blnShow As Boolean
                objFileStores.GetStore(lngStoreID, strName, blnShow)
                Assert.Equal(New Object() {"Corner Market", True}, New Object() {strName, blnShow})

                Dim objFileDepartments As New CFileDepartments
                Dim lngDeptID As Long = objFileDepartments.Add(lngStoreID, "Dairy, Eggs")
                Assert.Equal(New Long() {lngDeptID}, objFileDepartments.a_GetDepartmentIDsShown(lngStoreID))
                objFileDepartments.Update(lngDeptID, "Milk, Cheese")
                Dim lngDeptStoreID, lngImportedDeptID As Long
                objFileDepartments.GetDepartment(lngDeptID, strName, blnShow, lngDeptStoreID, lngImportedDeptID)
                Assert.Equal(New Object() {"Milk Cheese", True, lngStoreID}, New Object() {strName, blnShow, lngDeptStoreID})

                Dim objFileLists As New CFileLists
                Dim lngListID As Long = objFileLists.Add("Weekly, big", #3/2/2026#, 0.0825, lngStoreID)
                objFileLists.Update(lngListID, "Party, small", #3/3/2026#, 0.065)
                Dim datDate As Date
                Dim dblTaxRate As Double
                Dim lngListStoreID As Long
                objFileLists.GetList(lngListID, strName, datDate, dblTaxRate, lngListStoreID)
                Assert.Equal(New Object() {"Party small", #3/3/2026#, 0.065, lngStoreID}, New Object() {strName, datDate, dblTaxRate, lngListStoreID})

                Dim lngItemID As Long = objFileStoreItems.Add("Milk, whole", 2.49D, lngDeptID, "Gallon, glass", False, lngStoreID, 0)
                Dim objItem As CItem = objFileStoreItems.GetStoreDeptItemsShown(lngStoreID, lngDeptID).Item(0)
                Assert.Equal(New Object() {lngItemID, "Milk whole", 2.49D, "Gallon glass"}, New Object() {objItem.lngID, objItem.strName, objItem.decPrice, objItem.strPackageType})
                objFileStoreItems.Update(lngItemID, "Milk, skim", 2.29D, lngDeptID, "Gallon", True)
                Dim decPrice As Decimal
                Dim strPackageType As String = String.Empty
                Dim blnSoldByWeight As Boolean
                Dim lngItemStoreID As Long
                objFileStoreItems.GetItem(lngItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngItemStoreID)
                Assert.Equal(New Object() {"Milk skim", 2.29D, True, True, lngStoreID}, New Object() {strName, decPrice, blnSoldByWeight, blnShow, lngItemStoreID})

                objFileListItems.Add(lngListID, lngItemID, 2.29D, 1.5)
                objItem = objFileListItems.GetListItems(lngListID).Item(0)
                Assert.Equal(New Object() {lngItemID, 2.29D, 1.5}, New Object() {objItem.lngID, objItem.decPrice, objItem.dblQuantity})

                Dim objFilePackageTypes As New CFilePackageTypes
                Dim lngPackageTypeID As Long = objFilePackageTypes.Add("Box, 6")
                objFilePackageTypes.GetPackageType(lngPackageTypeID, strName, blnShow)
                Assert.Equal(New Object() {"Box 6", True}, New Object() {strName, blnShow})
            End Sub)
    End Sub

End Class
