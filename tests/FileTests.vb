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

End Class
