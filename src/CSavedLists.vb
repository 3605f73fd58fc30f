''' <summary>
''' Loads every saved list of one store into a collection sorted by date. objGetStoreLists gets the
''' store's list IDs from CFileLists, builds each CList with the two item files passed in, loads it
''' by ID and adds it. When no IDs come back, the collection is returned empty.
''' CRptStatistics.GetDataSet relies on this date order when it breaks ties.
''' </summary>
Public Class CSavedLists

    Public Function objGetStoreLists(ByVal lngStoreID As Long, ByVal objFileListItems As CFileListItems2, ByVal objFileStoreItems As CFileStoreItems2) As CListCollection
        Dim objFileLists As New CFileLists
        Dim lngListIDs() As Long
        Dim datCurrentDate As Date
        Dim dblCurrentTaxRate As Double
        Dim i As Integer
        Dim lngCurrentListID As Long
        Dim objList As CList
        Dim objListCollection As New CListCollection
        Dim strCurrentListName As String = String.Empty

        lngListIDs = objFileLists.a_GetStoreListIDs(lngStoreID)
        If lngListIDs Is Nothing = False Then
            For i = 0 To lngListIDs.Length - 1
                lngCurrentListID = lngListIDs(i)
                objFileLists.GetList(lngCurrentListID, strCurrentListName, datCurrentDate, dblCurrentTaxRate, lngStoreID)

                objList = New CList(objFileListItems, objFileStoreItems)
                objList.Load(lngCurrentListID)
                objListCollection.Add(objList)
            Next
        End If
        objListCollection.SortByDate()
        Return objListCollection
    End Function

End Class
