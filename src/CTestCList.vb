' Drives the list and item collection classes directly with fixed data instead of through a test
' framework. TestListFiles writes lists and list items, reads one item before and after an update,
' and gathers the list's item IDs into a string. TestSort fills one item collection three times in
' different orders and calls SortByDeptThenName on each. Neither method compares what it reads
' back, so only an exception marks a failure.
Option Strict On

Public Class CTestCList

    ''' <summary>
    ''' Empty, so calling RunTest runs neither test.
    ''' </summary>
    Public Sub RunTest()
    End Sub

    ''' <summary>
    ''' Adds three lists and three list items, reads one item back, updates it and reads it again.
    ''' Any exception is thrown on to the caller, so a failing step shows in the debugger.
    ''' </summary>
    Public Sub TestListFiles()

        Dim lngListID As Long
        Dim lngListItemID As Long
        Dim strName As String = String.Empty
        Dim dtmDate As Date
        Dim dbltaxRate As Double
        Dim dblQty As Double
        Dim lngItemID As Long
        Dim decPrice As Decimal
        Dim alngListItemIDs() As Long
        Dim intListItemIndex As Integer
        Dim strWork As String = String.Empty

        Dim objFileLists As CFileLists
        Dim objFileListItems As CFileListItems2

        Try

            objFileLists = New CFileLists
            ' Only the first list's ID is kept, and every later call uses it; CDate reads these
            ' strings in the current culture, so "2/1/1900" is February 1 in some cultures and
            ' January 2 in others.
            lngListID = objFileLists.Add("name1", CDate("1/1/1900"), 0.08, 1)
            objFileLists.Add("name2", CDate("2/1/1900"), 0.08, 1)
            objFileLists.Add("name3", CDate("3/1/1900"), 0.08, 1)

            objFileLists.GetList(lngListID, strName, dtmDate, dbltaxRate, 1)

            objFileLists.Update(lngListID, "New Name", Now, 0.075)

            objFileListItems = New CFileListItems2
            ' The list item file is opened here and closed at the end; if any step in between
            ' throws, that Close is skipped, because the Catch only rethrows.
            objFileListItems.Open()

            objFileListItems.Add(lngListID, 3, 3.99D, 3)
            objFileListItems.Add(lngListID, 2, 2D, 2)
            ' The ID kept is that of the third item added, so the item read, updated and read
            ' again below is this one.
            lngListItemID = objFileListItems.Add(lngListID, 1, 1.99D, 1)

            objFileListItems.GetItem(lngListItemID, lngListID, lngItemID, decPrice, dblQty)
            ' The second GetItem reuses the same locals, so after it they hold the values as they
            ' stand after this update.
            objFileListItems.Update(lngListItemID, 14.99D, 30)
            objFileListItems.GetItem(lngListItemID, lngListID, lngItemID, decPrice, dblQty)

            alngListItemIDs = objFileListItems.a_GetListItemIDs(lngListID)
            ' Builds a string with a leading comma, so IDs 4, 5 and 6 give ",4,5,6".
            For intListItemIndex = 0 To alngListItemIDs.Length - 1
                strWork &= "," & CStr(alngListItemIDs(intListItemIndex))
            Next

            objFileListItems.Close()
            objFileLists = Nothing
        Catch e As Exception
            Throw
        End Try

    End Sub

    Public Sub TestSort()

        Dim objItemCollection As New CItemCollection
        Dim objItem As CItem

        ' The first round adds items in ID order, with departments 1, 2, 1, 3, 1, 4 mixed between
        ' them.
        objItemCollection.Add(1, 29, "Item One", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(2, 30, "Item Two", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(3, 31, "Item Three", CDec(0.99), 2.0, 2, "Department Two", "PT 1", False, True, 1)
        objItemCollection.Add(4, 32, "Item Four", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(5, 33, "Item Five", CDec(0.99), 2.0, 3, "Department Three", "PT 1", False, True, 1)
        objItemCollection.Add(6, 34, "Item Six", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(7, 35, "Item Seven", CDec(0.99), 2.0, 4, "Department Four", "PT 1", False, True, 1)
        objItemCollection.SortByDeptThenName()
        ' Walks the sorted collection without using any item.
        For Each objItem In objItemCollection

        Next

        objItemCollection.Clear()
        ' The second round starts at ID 2 and appends IDs 1 and 5 last, so those two end up out of
        ' place in the input.
        objItemCollection.Add(2, 30, "Item Two", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(3, 31, "Item Three", CDec(0.99), 2.0, 2, "Department Two", "PT 1", False, True, 1)
        objItemCollection.Add(4, 32, "Item Four", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(6, 34, "Item Six", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(7, 35, "Item Seven", CDec(0.99), 2.0, 4, "Department Four", "PT 1", False, True, 1)
        objItemCollection.Add(8, 36, "Item Eight", CDec(0.99), 2.0, 2, "Department Two", "PT 1", False, True, 1)
        objItemCollection.Add(9, 37, "Item Nine", CDec(0.99), 2.0, 3, "Department Three", "PT 1", False, True, 1)
        objItemCollection.Add(10, 38, "Item Ten", CDec(0.99), 2.0, 4, "Department Four", "PT 1", False, True, 1)
        objItemCollection.Add(1, 29, "Item One", CDec(0.99), 2.0, 1, "Department One", "PT 1", False, True, 1)
        objItemCollection.Add(5, 33, "Item Five", CDec(0.99), 2.0, 3, "Department Three", "PT 1", False, True, 1)
        objItemCollection.SortByDeptThenName()
        For Each objItem In objItemCollection

        Next

        objItemCollection.Clear()
        ' Department IDs run Dairy 1, Meat 2, Candy 3, Produce 4, so ordering by department ID and
        ' ordering by department name give different results; within Dairy, the names arrive as
        ' Eggs, Milk, Butter, Cream Cheeze.
        objItemCollection.Add(2, 30, "Eggs", CDec(0.99), 2.0, 1, "Dairy", "PT 1", False, True, 1)
        objItemCollection.Add(3, 31, "Ground Beef", CDec(0.99), 2.0, 2, "Meat", "PT 1", False, True, 1)
        objItemCollection.Add(4, 32, "Milk", CDec(0.99), 2.0, 1, "Dairy", "PT 1", False, True, 1)
        objItemCollection.Add(6, 34, "Butter", CDec(0.99), 2.0, 1, "Dairy", "PT 1", False, True, 1)
        objItemCollection.Add(7, 35, "Tomatoes", CDec(0.99), 2.0, 4, "Produce", "PT 1", False, True, 1)
        objItemCollection.Add(8, 36, "Bacon", CDec(0.99), 2.0, 2, "Meat", "PT 1", False, True, 1)
        objItemCollection.Add(9, 37, "Skittles", CDec(0.99), 2.0, 3, "Candy", "PT 1", False, True, 1)
        objItemCollection.Add(10, 38, "Lettuce", CDec(0.99), 2.0, 4, "Produce", "PT 1", False, True, 1)
        objItemCollection.Add(1, 29, "Cream Cheeze", CDec(0.99), 2.0, 1, "Dairy", "PT 1", False, True, 1)
        objItemCollection.Add(5, 33, "Butter Finger", CDec(0.99), 2.0, 3, "Candy", "PT 1", False, True, 1)
        objItemCollection.SortByDeptThenName()
        For Each objItem In objItemCollection

        Next

    End Sub


End Class
