''' <summary>
''' Reads the stores marked as shown through CFileStores and answers lookups over them. The
''' constructor keeps the item file that each CStore built by objGetStores receives. objGetStores
''' loads each store by ID and returns them sorted by name, or returns an empty collection when no
''' IDs come back. Each of the four lookup functions calls objGetStores again and scans for the
''' first match, so every lookup reloads all stores. A miss gives False, an empty string, or 0 for
''' the Long ID, which is what Return Nothing yields for a value type.
''' </summary>
Public Class CSavedStores

    Private objFileStoreItems As CFileStoreItems2
    Public Sub New(ByVal fileStoreItems As CFileStoreItems2)
        Me.objFileStoreItems = fileStoreItems
    End Sub

    Public Function objGetStores() As CStoreCollection
        Dim objFileStores As New CFileStores
        Dim lngStoreIDs() As Long
        Dim i As Integer
        Dim lngCurrentStoreID As Long
        Dim objStore As CStore
        Dim objStoreCollection As New CStoreCollection

        lngStoreIDs = objFileStores.a_GetStoreIDsShown()
        If lngStoreIDs Is Nothing = False Then
            For i = 0 To lngStoreIDs.Length - 1
                lngCurrentStoreID = lngStoreIDs(i)
                objStore = New CStore(objFileStoreItems)
                objStore.Load(lngCurrentStoreID)
                objStoreCollection.Add(objStore)
            Next
        End If
        objStoreCollection.SortByName()
        Return objStoreCollection
    End Function

    Public Function Exists(ByVal lngStoreID As Long) As Boolean
        Dim objStore As CStore
        Dim objStoreCollection As CStoreCollection = objGetStores()

        For Each objStore In objStoreCollection
            If objStore.lngID = lngStoreID Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetStoreName(ByVal lngStoreID As Long) As String
        Dim objStore As CStore
        Dim objStoreCollection As CStoreCollection = objGetStores()

        For Each objStore In objStoreCollection
            If objStore.lngID = lngStoreID Then
                Return objStore.strName
            End If
        Next
        Return String.Empty
    End Function

    Public Function ImportedStoreIDExists(ByVal lngImportedStoreID As Long) As Boolean
        Dim objStore As CStore
        Dim objStoreCollection As CStoreCollection = objGetStores()

        For Each objStore In objStoreCollection
            If objStore.lngImportedStoreID = lngImportedStoreID Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetImportedStoreStoreID(ByVal lngImportedStoreID As Long) As Long
        Dim objStore As CStore
        Dim objStoreCollection As CStoreCollection = objGetStores()

        For Each objStore In objStoreCollection
            If objStore.lngImportedStoreID = lngImportedStoreID Then
                Return objStore.lngID
            End If
        Next
        Return Nothing
    End Function
End Class
