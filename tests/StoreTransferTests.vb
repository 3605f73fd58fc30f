''' <summary>
''' Jobs 13 and 14: Store > Export writes the store file; Store > Import/Update creates a store from
''' it, or updates the store imported before from the same file's store ID.
''' </summary>
Public Class StoreTransferTests
    Inherits DataTest

    ''' <summary>
    ''' The calls PromptImportStore makes: read the file's store, look for a store imported from
    ''' its ID, then Import or Update.
    ''' </summary>
    Private Function ImportOrUpdate(ByVal strFile As String) As Long
        Dim lngImportStoreID As Long
        Dim strStoreName As String = String.Empty
        Dim objCurrentStore As New CStore(objFileStoreItems)
        objCurrentStore.GetImportFileInfo(strFile, lngImportStoreID, strStoreName)
        Dim objSavedStores As New CSavedStores(objFileStoreItems)
        If objSavedStores.ImportedStoreIDExists(lngImportStoreID) Then
            Dim lngStoreID As Long = objSavedStores.GetImportedStoreStoreID(lngImportStoreID)
            objCurrentStore.Update(strFile, lngStoreID, strStoreName)
            Return lngStoreID
        End If
        Return objCurrentStore.Import(strFile, lngImportStoreID, strStoreName)
    End Function

    Private Function ItemsByName(ByVal objStore As CStore) As Dictionary(Of String, CItem)
        Return objStore.objGetAllItems().Cast(Of CItem).ToDictionary(Function(i) i.strName)
    End Function

    <Fact>
    Public Sub ExportThenImport_CopiesTheStore_ThenUpdateMatchesByImportedIDs()
        Dim lngDairyID As Long
        ' The name as typed, with a comma pasted in: the file's store line drops it.
        Dim objSource As CStore = NewStore("Corner, Market", lngDairyID)
        Dim lngBakeryID As Long = objSource.AddDepartment("Bakery", 0)
        Dim lngMilkID As Long = objSource.AddItem("Milk", 2.49D, lngDairyID, "Gallon", False)
        objSource.AddItem("Rolls", 3D, lngBakeryID, "Bag", False)
        objSource.HideItem(objSource.AddItem("Old Cake", 5D, lngBakeryID, "Each", False))
        Dim strFile As String = Path.Combine(DataDirectory, "CornerMarket.txt")

        objSource.Export(objSource.lngID, strFile)
        Dim lines() As String = File.ReadAllLines(strFile)
        Assert.Equal("[BEGIN_STORE]", lines(0))
        Assert.Equal(objSource.lngID & ",Corner Market", lines(1))
        Assert.Contains(lngMilkID & ",Milk," & 2.49D & "," & lngDairyID & ",Gallon,False,True," & objSource.lngID, lines)
        Assert.DoesNotContain(lines, Function(l) l.Contains("Old Cake"))

        Dim objCopy As New CStore(objFileStoreItems)
        objCopy.Load(ImportOrUpdate(strFile))
        Assert.NotEqual(objSource.lngID, objCopy.lngID)
        Assert.Equal("Corner Market", objCopy.strName)
        Assert.Equal(objSource.lngID, objCopy.lngImportedStoreID)
        Assert.Equal(New String() {"Bakery", "Dairy"}, objCopy.objGetDepartments().Cast(Of CDepartment).Select(Function(d) d.strName).ToArray())
        Dim copied As Dictionary(Of String, CItem) = ItemsByName(objCopy)
        Assert.Equal(New String() {"Milk", "Rolls"}, copied.Keys.OrderBy(Function(k) k).ToArray())
        Assert.Equal("Dairy", copied("Milk").strDeptName)
        Assert.Equal(2.49D, copied("Milk").decPrice)

        ' The source changes; importing its new export updates the copy instead of adding a store.
        objSource.UpdateDepartment(lngDairyID, "Dairy & Eggs")
        objSource.UpdateItem(lngMilkID, "Whole Milk", 2.99D, lngDairyID, "Gallon", False)
        objSource.AddItem("Eggs", 1.99D, lngDairyID, "Dozen", False)
        objSource.Export(objSource.lngID, strFile)
        Assert.Equal(objCopy.lngID, ImportOrUpdate(strFile))

        Assert.Equal(2, New CSavedStores(objFileStoreItems).objGetStores().Count)
        Assert.Equal(New String() {"Bakery", "Dairy & Eggs"}, objCopy.objGetDepartments().Cast(Of CDepartment).Select(Function(d) d.strName).ToArray())
        Dim updated As Dictionary(Of String, CItem) = ItemsByName(objCopy)
        Assert.Equal(New String() {"Eggs", "Rolls", "Whole Milk"}, updated.Keys.OrderBy(Function(k) k).ToArray())
        Assert.Equal(copied("Milk").lngID, updated("Whole Milk").lngID)
        Assert.Equal(2.99D, updated("Whole Milk").decPrice)
        Assert.Equal("Dairy & Eggs", updated("Eggs").strDeptName)

        ' Rows hidden in the copy are found again, not added anew; a decimal-comma culture neither
        ' splits nor misreads the exported price.
        objCopy.HideDepartment(objCopy.objGetDepartments().Cast(Of CDepartment).First(Function(d) d.strName = "Bakery").lngID)
        objCopy.HideItem(updated("Eggs").lngID)
        InCulture("de-DE", Sub()
                               objSource.UpdateItem(lngMilkID, "Whole Milk", 3.49D, lngDairyID, "Gallon", False)
                               objSource.Export(objSource.lngID, strFile)
                               ImportOrUpdate(strFile)
                           End Sub)
        Assert.Equal(New String() {"Dairy & Eggs"}, objCopy.objGetDepartments().Cast(Of CDepartment).Select(Function(d) d.strName).ToArray())
        Assert.Equal(New String() {"Whole Milk"}, ItemsByName(objCopy).Keys.ToArray())
        Assert.Equal(3.49D, ItemsByName(objCopy)("Whole Milk").decPrice)
    End Sub

End Class
