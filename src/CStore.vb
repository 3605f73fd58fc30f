Option Strict On

''' <summary>
''' One store record. Store and department rows go through a new CFileStores or CFileDepartments
''' made inside each method. Item rows go through the CFileStoreItems2 passed to the constructor.
''' </summary>
Public Class CStore
    Private m_lngID As Long
    Private m_strName As String

    Private m_lngImportedStoreID As Long    '  If imported, this is the StoreID from the imported file. 
    Private objFileStoreItems As CFileStoreItems2

    Public ReadOnly Property lngID() As Long
        Get
            Return m_lngID
        End Get
    End Property

    Public Property strName() As String
        Get
            Return m_strName
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property

    Public Property lngImportedStoreID() As Long
        Get
            Return m_lngImportedStoreID
        End Get
        Set(ByVal Value As Long)
            m_lngImportedStoreID = Value
        End Set
    End Property

    ''' <summary>
    ''' Update and Import build their working CStore from this same items object, so every store
    ''' they touch shares it.
    ''' </summary>
    Public Sub New(ByVal fileStoreItems As CFileStoreItems2)
        objFileStoreItems = fileStoreItems
    End Sub

    ''' <summary>
    ''' Only the name and the imported store ID are kept. The show flag read from the file is
    ''' dropped.
    ''' </summary>
    Public Sub Load(ByVal lngStoreID As Long)

        Dim blnShow As Boolean
        Dim strName As String = String.Empty
        Dim lngImportedStoreID As Long

        Dim objFileStores As New CFileStores
        objFileStores.GetStore(lngStoreID, strName, blnShow, lngImportedStoreID)
        objFileStores = Nothing

        m_lngID = lngStoreID
        Me.strName = strName
        Me.lngImportedStoreID = lngImportedStoreID
    End Sub

    ''' <summary>
    ''' Adds a store row with an empty name and points this object at it. The caller must then set
    ''' strName and call Save.
    ''' </summary>
    Public Function lngCreateNew() As Long
        Dim lngStoreID As Long

        Dim strName As String = String.Empty

        Dim objFileStores As CFileStores
        objFileStores = New CFileStores
        lngStoreID = objFileStores.Add(strName)
        m_lngID = lngStoreID
        Me.strName = strName

        Return lngStoreID
    End Function

    ''' <summary>
    ''' Writes the name and imported store ID under lngID. lngID stays 0 until Load or lngCreateNew
    ''' sets it.
    ''' </summary>
    Public Sub Save()
        Dim objFileStores As New CFileStores
        objFileStores.Update(lngID, Me.strName, Me.lngImportedStoreID)
    End Sub

    Public Sub Hide()
        Dim objFileStores As New CFileStores
        objFileStores.Hide(Me.lngID)
    End Sub

    ''' <summary>
    ''' Returns only shown departments, or hidden ones too with blnWithHidden, sorted by name. A
    ''' store with no departments gives an empty collection. strName is filled by reference on each
    ''' pass and added before the next read overwrites it.
    ''' </summary>
    Public Function objGetDepartments(Optional ByVal blnWithHidden As Boolean = False) As CDepartmentCollection
        Dim blnShow As Boolean

        Dim lngDeptID As Long
        Dim lngStoreID As Long
        Dim lngImportedDeptID As Long

        Dim objFileDepartments As New CFileDepartments
        Dim objDepartments As New CDepartmentCollection
        Dim alngDeptIDs() As Long
        Dim intDepartmentIndex As Integer
        Dim strName As String = String.Empty

        alngDeptIDs = If(blnWithHidden, objFileDepartments.a_GetDepartmentIDs(Me.lngID), objFileDepartments.a_GetDepartmentIDsShown(Me.lngID))
        If alngDeptIDs Is Nothing = False Then
            For intDepartmentIndex = 0 To alngDeptIDs.Length - 1
                lngDeptID = alngDeptIDs(intDepartmentIndex)
                objFileDepartments.GetDepartment(lngDeptID, strName, blnShow, lngStoreID, lngImportedDeptID)
                objDepartments.Add(lngDeptID, strName, blnShow, lngStoreID, lngImportedDeptID)
            Next
        End If

        objDepartments.SortByName()
        Return objDepartments
    End Function

    ''' <summary>
    ''' Only the name reaches the caller. The other fields read from the file are dropped.
    ''' </summary>
    Public Sub GetDepartment(ByVal lngDeptID As Long, ByRef strName As String)
        Dim blnShow As Boolean

        Dim lngStoreID As Long
        Dim lngImportedDeptID As Long

        Dim objFileDepartments As New CFileDepartments
        objFileDepartments.GetDepartment(lngDeptID, strName, blnShow, lngStoreID, lngImportedDeptID)
    End Sub

    ''' <summary>
    ''' The department name is looked up once and stamped on every item, since the items file yields
    ''' a department ID rather than a name.
    ''' </summary>
    Public Function objGetDepartmentItems(ByVal lngDeptID As Long) As CItemCollection
        Dim strDeptName As String = String.Empty
        GetDepartment(lngDeptID, strDeptName)

        Dim objReturn As CItemCollection = objFileStoreItems.GetStoreDeptItemsShown(Me.lngID, lngDeptID)
        For Each objItem As CItem In objReturn
            objItem.strDeptName = strDeptName
        Next
        Return objReturn
    End Function

    ''' <summary>
    ''' Items are grouped by department, in department-name order. Only shown departments are
    ''' walked, so shown items in a hidden department are left out here, unlike in objGetAllItems.
    ''' </summary>
    Public Function objGetAllDepartmentsItems() As CItemCollection
        Dim objDepartments As CDepartmentCollection
        Dim objDepartment As CDepartment
        Dim objItems As New CItemCollection
        Dim objItemsInDept As CItemCollection
        Dim objItem As CItem


        objDepartments = objGetDepartments()
        For Each objDepartment In objDepartments
            objItemsInDept = objFileStoreItems.GetStoreDeptItemsShown(Me.lngID, objDepartment.lngID)
            For Each objItem In objItemsInDept
                objItem.strDeptName = objDepartment.strName
                objItems.Add(objItem)
            Next
        Next
        Return objItems
    End Function

    ''' <summary>
    ''' Every shown item of the store, or hidden ones too with blnWithHidden, in file order, with
    ''' its department name looked up per item whether or not that department is shown. Export
    ''' writes its items section from this.
    ''' </summary>
    Public Function objGetAllItems(Optional ByVal blnWithHidden As Boolean = False) As CItemCollection
        Dim lngItemID As Long
        Dim intItemIndex As Integer

        Dim lngDeptID As Long

        Dim strDeptName As String = String.Empty

        Dim alngItemIDs() As Long

        Dim strName As String

        Dim strPackageType As String
        Dim decPrice As Decimal
        Dim blnShow As Boolean
        Dim blnSoldByWeight As Boolean
        Dim lngStoreID As Long
        Dim lngImportedItemID As Long

        Dim objItems As New CItemCollection

        strDeptName = String.Empty
        strName = String.Empty
        strPackageType = String.Empty
        alngItemIDs = If(blnWithHidden, objFileStoreItems.a_GetStoreItemIDs(Me.lngID), objFileStoreItems.a_GetStoreItemIDsShown(Me.lngID))
        If alngItemIDs Is Nothing = False Then
            For intItemIndex = 0 To alngItemIDs.Length - 1
                lngItemID = alngItemIDs(intItemIndex)
                objFileStoreItems.GetItem(lngItemID, strName, decPrice, lngDeptID, strPackageType, _
                        blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
                ' strDeptName is overwritten by each lookup, so it holds this item's department
                ' name by the time Add runs.
                GetDepartment(lngDeptID, strDeptName)
                objItems.Add(lngItemID, 0, strName, decPrice, 0, lngDeptID, strDeptName, strPackageType, _
                    blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
            Next
        End If
        Return objItems
    End Function


    ''' <summary>
    ''' Items entered through this overload carry imported item ID 0. Only items created by Import
    ''' or Update carry an ID from a file.
    ''' </summary>
    Public Function AddItem(ByVal strName As String, ByVal decPrice As Decimal, _
            ByVal lngDeptID As Long, ByVal strPackageType As String, _
            ByVal blnSoldByWeight As Boolean) As Long
        Return AddItem(strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, 0)
    End Function

    ''' <summary>
    ''' Returns the new item's ID. The item is filed under this object's lngID, so Load or
    ''' lngCreateNew must run first.
    ''' </summary>
    Public Function AddItem(ByVal strName As String, ByVal decPrice As Decimal, _
        ByVal lngDeptID As Long, ByVal strPackageType As String, _
        ByVal blnSoldByWeight As Boolean, ByVal lngImportedItemID As Long) As Long

        AddItem = objFileStoreItems.Add(strName, decPrice, lngDeptID, strPackageType, _
                            blnSoldByWeight, Me.lngID, lngImportedItemID)
    End Function

    Public Sub DeleteItem(ByVal lngStoreItemID As Long)
        objFileStoreItems.Delete(lngStoreItemID)
    End Sub

    Public Sub UpdateItem(ByVal lngStoreItemID As Long, ByVal strNewName As String, _
        ByVal decNewPrice As Decimal, ByVal lngNewDeptID As Long, _
        ByVal strNewPackageType As String, ByVal blnNewSoldByWeight As Boolean)
        objFileStoreItems.Update(lngStoreItemID, strNewName, decNewPrice, _
                        lngNewDeptID, strNewPackageType, blnNewSoldByWeight)
    End Sub

    ''' <summary>
    ''' The show flag and store ID come back from the file but are not passed to the caller.
    ''' </summary>
    Public Sub GetItem(ByVal lngStoreItemID As Long, ByRef strName As String, _
                        ByRef decPrice As Decimal, ByRef lngDeptID As Long, _
                        ByRef strPackageType As String, ByRef blnSoldByWeight As Boolean)

        Dim blnShow As Boolean
        Dim lngStoreID As Long

        objFileStoreItems.GetItem(lngStoreItemID, strName, decPrice, _
                    lngDeptID, strPackageType, blnSoldByWeight, blnShow, _
                    lngStoreID)
    End Sub

    Public Function blnIsItemSoldByWeight(ByVal lngStoreItemID As Long) As Boolean
        Return objFileStoreItems.IsItemSoldByWeight(lngStoreItemID)
    End Function

    Public Sub DecorateItemSoldByWeight(ByRef items As CItemCollection)
        objFileStoreItems.DecorateItemsSoldByWeight(items)
    End Sub


    ''' <summary>
    ''' Builds a CItem from the file row. The store ID and imported item ID are left at their
    ''' defaults.
    ''' </summary>
    Public Function objGetItem2(ByVal lngStoreItemID As Long) As CItem
        Dim blnShow As Boolean
        Dim blnSoldByWeight As Boolean
        Dim decPrice As Decimal
        Dim lngDeptID As Long
        Dim lngStoreID As Long

        Dim objItem As New CItem
        Dim strName As String = String.Empty
        Dim strPackageType As String = String.Empty
        objFileStoreItems.GetItem(lngStoreItemID, _
                        strName, decPrice, _
                        lngDeptID, strPackageType, _
                        blnSoldByWeight, blnShow, _
                        lngStoreID)
        objItem.lngID = lngStoreItemID
        objItem.strName = strName
        objItem.decPrice = decPrice
        objItem.lngDeptID = lngDeptID
        objItem.strPackageType = strPackageType
        objItem.blnSoldByWeight = blnSoldByWeight
        objItem.blnShow = blnShow
        ' VB writes the ByRef result back into objItem.strDeptName, so the item gets its
        ' department name even though a member, not a local, is passed.
        GetDepartment(objItem.lngDeptID, objItem.strDeptName)
        Return objItem
    End Function

    ''' <summary>
    ''' The imported department ID is stored with the row so Update can find this department again
    ''' from the same file.
    ''' </summary>
    Public Function AddDepartment(ByVal strName As String, ByVal lngImportedDeptID As Long) As Long
        Dim objFileDepartments As New CFileDepartments
        Return objFileDepartments.Add(Me.lngID, strName, lngImportedDeptID)
    End Function

    Public Sub UpdateDepartment(ByVal lngDeptID As Long, ByVal strNewName As String)
        Dim objFileDepartments As New CFileDepartments
        objFileDepartments.Update(lngDeptID, strNewName)
    End Sub

    ''' <summary>
    ''' Items are read and hidden before the department itself. objGetDepartmentItems returns only
    ''' shown items, so items that are already hidden are left as they are.
    ''' </summary>
    Public Sub HideDepartment(ByVal lngDeptID As Long)
        Dim objFileDepartments As New CFileDepartments

        ' Get all items in the department and hide each item.
        Dim objItem As CItem
        Dim objItems As CItemCollection

        objItems = objGetDepartmentItems(lngDeptID)
        For Each objItem In objItems
            HideItem(objItem.lngID)
        Next

        objFileDepartments.Hide(lngDeptID)
    End Sub

    ''' <summary>
    ''' Removes only the department row. Delete clears the store's items before it calls this.
    ''' </summary>
    Public Sub DeleteDepartment(ByVal lngDeptID As Long)
        Dim objFileDepartments As New CFileDepartments
        objFileDepartments.Delete(lngDeptID)
    End Sub

    ''' <summary>
    ''' Only shown departments count, so a hidden one returns False. When nothing matches, the loop
    ''' ends and the function returns the default False.
    ''' </summary>
    Public Function ExistsDepartment(ByVal lngDepartmentID As Long) As Boolean
        Dim intDepartmentIndex As Integer
        Dim alngDeptIDs() As Long
        Dim lngThisDeptID As Long

        Dim objFileDepartments As New CFileDepartments
        alngDeptIDs = objFileDepartments.a_GetDepartmentIDsShown(Me.lngID)
        If alngDeptIDs Is Nothing = False Then
            For intDepartmentIndex = 0 To alngDeptIDs.Length - 1
                lngThisDeptID = alngDeptIDs(intDepartmentIndex)
                If lngThisDeptID = lngDepartmentID Then
                    Return True
                End If
            Next
        End If
    End Function

    Public Sub HideItem(ByVal lngItemID As Long)
        objFileStoreItems.Hide(lngItemID)
    End Sub

    Public Sub ShowItem(ByVal lngItemID As Long)
        objFileStoreItems.Show(lngItemID)
    End Sub

    ''' <summary>
    ''' Works on lngStoreID, not on this object's lngID. Lists go first, fetched through the store
    ''' items, then items, then departments, and the store row last. Each kind of row is removed
    ''' before the rows it belongs to.
    ''' </summary>
    Public Sub Delete(ByVal lngStoreID As Long, ByVal objFileListItems As CFileListItems2)
        ' This sub deletes the store and all of its details,
        ' including its departments, and its items... 
        ' and all lists assigned to this store.

        Dim objSavedLists As New CSavedLists
        Dim objLists As CListCollection
        Dim objList As CList

        objLists = objSavedLists.objGetStoreLists(lngStoreID, objFileListItems, objFileStoreItems)
        For Each objList In objLists
            objList.Delete(objList.lngID)
        Next

        '*****************************************************************
        ' Delete this store's items.
        Dim intItemIndex As Integer
        Dim alngItemIDs() As Long
        alngItemIDs = objFileStoreItems.a_GetStoreItemIDs(lngStoreID)
        If alngItemIDs Is Nothing = False Then
            For intItemIndex = 0 To alngItemIDs.Length - 1
                DeleteItem(alngItemIDs(intItemIndex))
            Next
        End If

        '*****************************************************************
        ' Delete this store's departments.
        Dim objFileDepartments As New CFileDepartments
        Dim intDepartmentIndex As Integer
        Dim alngDeptIDs() As Long
        alngDeptIDs = objFileDepartments.a_GetDepartmentIDs(lngStoreID)
        If alngDeptIDs Is Nothing = False Then
            For intDepartmentIndex = 0 To alngDeptIDs.Length - 1
                DeleteDepartment(alngDeptIDs(intDepartmentIndex))
            Next
        End If

        '**********
        ' Finally, actually delete the store.
        Dim objFileStores As New CFileStores
        objFileStores.Delete(lngStoreID)
    End Sub

    ''' <summary>
    ''' Writes three sections, each between BEGIN and END marker lines: the store, its shown
    ''' departments, then its items. Fields are joined with commas and read back by position in
    ''' GetImportFileInfo, Update and Import, so the field order here must match theirs. For
    ''' example, a store line reads 12,Corner Market and a department line reads 5,Dairy,True,12.
    ''' </summary>
    Public Sub Export(ByVal lngStoreID As Long, ByVal strFilePath As String)


        Dim objDepartments As CDepartmentCollection
        Dim objDepartment As CDepartment

        Dim objItems As CItemCollection
        Dim objItem As CItem

        Dim objTextFile As System.IO.StreamWriter = Nothing

        Try
            ' Start with the data that needs to be exported.
            objDepartments = objGetDepartments()

            '*****************************************************************
            ' Export the text file.
            objTextFile = New System.IO.StreamWriter(strFilePath, False)

            '*********
            ' First, write the store information to the file.
            objTextFile.WriteLine("[BEGIN_STORE]")
            objTextFile.WriteLine(lngStoreID & "," & _
                                    Replace(Me.strName, ",", String.Empty))
            objTextFile.WriteLine("[END_STORE]")

            '*********
            ' Next, write the department information to the file.
            objTextFile.WriteLine("")
            objTextFile.WriteLine("[BEGIN_DEPARTMENTS]")
            For Each objDepartment In objDepartments
                ' Start a new line in the file for this department data.
                ' Send the department data
                If objDepartment.blnShow = True Then
                    objTextFile.WriteLine(objDepartment.lngID & _
                            "," & objDepartment.strName & _
                            "," & objDepartment.blnShow & _
                            "," & objDepartment.lngStoreID)
                End If
            Next

            ' Write the data placeholder for the end of the departments.
            objTextFile.WriteLine("[END_DEPARTMENTS]")

            '*********
            ' Next, write the item information to the file.
            objTextFile.WriteLine("")
            ' Departments must come before items, because Update and Import resolve each item's
            ' department through departments already read.
            objTextFile.WriteLine("[BEGIN_ITEMS]")

            '**************************************************************
            ' Get item information.
            objItems = objGetAllItems()

            ' An item line has eight fields, for example 40,Milk,2.49,5,Gallon,False,True,12. The
            ' booleans are written as True or False, which CBool reads back, and the price in the
            ' invariant culture, which Update and Import read back.
            For Each objItem In objItems
                ' Start a new line in the file for this list data.
                ' Send the item data
                objTextFile.WriteLine(objItem.lngID & _
                        "," & objItem.strName & _
                        "," & objItem.decPrice.ToString(CultureInfo.InvariantCulture) & _
                        "," & objItem.lngDeptID & _
                        "," & objItem.strPackageType & _
                        "," & objItem.blnSoldByWeight & _
                        "," & objItem.blnShow & _
                        "," & objItem.lngStoreID)
            Next

            ' Write the data placeholder for the end of the items.
            objTextFile.WriteLine("[END_ITEMS]")

            ' The Finally closes the writer again. A second Close on a StreamWriter does nothing,
            ' and the Finally is what closes the file when a write throws.
            objTextFile.Close()

        Finally
            If objTextFile Is Nothing = False Then
                objTextFile.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns the ID and name from the line between [BEGIN_STORE] and [END_STORE]. The end marker
    ''' is tested before data and the begin marker after, so neither marker line is parsed as data.
    ''' If the section holds several lines, the last one wins. With no store section, the ByRef
    ''' arguments keep the caller's values.
    ''' </summary>
    Public Sub GetImportFileInfo(ByVal strFilePath As String, ByRef lngStoreID As Long, ByRef strName As String)
        ' This method takes a saved store file path/name as argument, reads the file and
        ' returns the store ID and name written in it.

        Dim blnInStoreSection As Boolean = False

        Dim objTextFile As System.IO.StreamReader = Nothing
        Dim strLine As String

        Try
            objTextFile = New System.IO.StreamReader(strFilePath)

            While objTextFile.Peek <> -1
                strLine = objTextFile.ReadLine

                '*********
                ' Look for the exit criteria first, so we don't get caught incorrectly
                ' on the enter criteria.

                ' If the text file data has reached the end of the store section, quit collecting data.
                If strLine.IndexOf("[END_STORE]") >= 0 Then
                    blnInStoreSection = False
                End If

                '*********
                ' If still in the store section collect data.
                If blnInStoreSection = True Then
                    ' If this is beginning of store data, parse the store data.
                    lngStoreID = CLng(strFieldValue(strLine, 1))
                    strName = strFieldValue(strLine, 2)
                End If

                '*********
                ' Look for the entrance criteria.
                If strLine.IndexOf("[BEGIN_STORE]") >= 0 Then
                    blnInStoreSection = True
                End If
            End While
            objTextFile.Close()

        Finally
            If objTextFile Is Nothing = False Then
                objTextFile.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes the existing store lngStoreId from a file. File departments and items are matched
    ''' through the imported IDs kept with each row. Matches are updated and the rest are added.
    ''' Works on a new CStore over the same items object, so this object's own fields are not
    ''' changed.
    ''' </summary>
    Public Sub Update(ByVal strFilePath As String, ByVal lngStoreId As Long, _
            ByVal strStoreName As String)


        Dim blnInDepartmentsSection As Boolean = False
        Dim blnInItemsSection As Boolean = False
        Dim lngDeptID As Long

        Dim objTextFile As System.IO.StreamReader = Nothing
        Dim strLine As String
        Dim objSelectedStore As CStore
        Dim objDepartments As CDepartmentCollection
        Dim objDepartment As CDepartment
        Dim objImportedItem As CItem
        Dim objFileItem As CItem
        Dim objItems As CItemCollection
        objSelectedStore = New CStore(objFileStoreItems)
        ' These objects are reused for every line, so each field is reassigned from the line
        ' before it is used.
        objDepartment = New CDepartment
        objFileItem = New CItem
        objImportedItem = New CItem

        Try
            objTextFile = New System.IO.StreamReader(strFilePath)

            objSelectedStore.Load(lngStoreId)
            objSelectedStore.strName = strStoreName
            objSelectedStore.Save()
            ' Both collections are read once, before the file, hidden rows included so that a
            ' department or item hidden here is matched rather than added again. New departments
            ' are appended so that items later in the file can map to them.
            objDepartments = objSelectedStore.objGetDepartments(True)
            objItems = objSelectedStore.objGetAllItems(True)

            While objTextFile.Peek <> -1
                strLine = objTextFile.ReadLine

                '*********
                ' Look for the exit criteria first, so we don't get caught incorrectly
                ' on the enter criteria.

                ' If the text file data has read the end of the departments section, quit reading departments.
                If strLine.IndexOf("[END_DEPARTMENTS]") >= 0 Then
                    blnInDepartmentsSection = False
                End If

                ' If the text file data has reached the end of the items section, quit collecting items.
                If strLine.IndexOf("[END_ITEMS]") >= 0 Then
                    blnInItemsSection = False
                End If

                '*********
                ' If still in the departments section collect departments.
                If blnInDepartmentsSection = True Then
                    ' If this is beginning of departments data, parse and store 
                    ' department data.
                    objDepartment.lngID = CLng(strFieldValue(strLine, 1))
                    objDepartment.strName = strFieldValue(strLine, 2)
                    objDepartment.blnShow = CBool(strFieldValue(strLine, 3))

                    If objDepartments.ImportedDeptIDExists(lngStoreId, objDepartment.lngID) = True Then
                        lngDeptID = objDepartments.GetImportedDeptDeptID(lngStoreId, objDepartment.lngID)
                        objSelectedStore.UpdateDepartment(lngDeptID, objDepartment.strName)
                        If objDepartment.blnShow = False Then
                            ' Hiding a department also hides its shown items, which at this point
                            ' are only those already in the store.
                            objSelectedStore.HideDepartment(lngDeptID)
                        End If
                    Else
                        lngDeptID = objSelectedStore.AddDepartment(objDepartment.strName, objDepartment.lngID)
                        If objDepartment.blnShow = False Then
                            objSelectedStore.HideDepartment(lngDeptID)
                        End If
                        ' Add the new department to the objDepartments collection.
                        objDepartments.Add(lngDeptID, objDepartment.strName, _
                                    objDepartment.blnShow, lngStoreId, objDepartment.lngID)
                    End If
                End If

                '*********
                ' If still in the items section collect items.
                If blnInItemsSection = True Then
                    ' If this is beginning of items data, parse and store 
                    ' item data.
                    objImportedItem.lngID = CLng(strFieldValue(strLine, 1))
                    objImportedItem.strName = strFieldValue(strLine, 2)
                    objImportedItem.decPrice = Decimal.Parse(strFieldValue(strLine, 3), CultureInfo.InvariantCulture)
                    objImportedItem.lngDeptID = CLng(strFieldValue(strLine, 4))
                    objImportedItem.strPackageType = strFieldValue(strLine, 5)
                    objImportedItem.blnSoldByWeight = CBool(strFieldValue(strLine, 6))
                    objImportedItem.blnShow = CBool(strFieldValue(strLine, 7))
                    objImportedItem.lngStoreID = CLng(strFieldValue(strLine, 8))

                    objFileItem.strName = objImportedItem.strName
                    objFileItem.decPrice = objImportedItem.decPrice
                    objFileItem.strPackageType = objImportedItem.strPackageType
                    objFileItem.blnSoldByWeight = objImportedItem.blnSoldByWeight
                    objFileItem.blnShow = objImportedItem.blnShow
                    objFileItem.lngStoreID = lngStoreId   ' This is the file store ID.  Not the imported store ID.
                    objFileItem.lngImportedItemID = objImportedItem.lngID
                    ' Maps the file's department ID to this store's department ID through the
                    ' imported department IDs.
                    objFileItem.lngDeptID = objDepartments.GetImportedDeptDeptID(lngStoreId, objImportedItem.lngDeptID)

                    If objItems.ImportedItemIDExists(lngStoreId, objImportedItem.lngID) = True Then
                        ' The store contains the imported item, if it has been changed, update it.
                        objFileItem.lngID = objItems.GetImportedItemItemID(lngStoreId, objImportedItem.lngID)
                        objSelectedStore.UpdateItem(objFileItem.lngID, objFileItem.strName, _
                                objFileItem.decPrice, objFileItem.lngDeptID, _
                                objFileItem.strPackageType, objFileItem.blnSoldByWeight)
                    Else
                        ' The store lacks the imported item, add it.
                        objFileItem.lngID = objSelectedStore.AddItem(objFileItem.strName, _
                                        objFileItem.decPrice, objFileItem.lngDeptID, _
                                        objFileItem.strPackageType, objFileItem.blnSoldByWeight, _
                                        objFileItem.lngImportedItemID)

                    End If
                End If

                '*********
                ' Look for the entrance criteria.
                If strLine.IndexOf("[BEGIN_DEPARTMENTS]") >= 0 Then
                    blnInDepartmentsSection = True
                End If
                If strLine.IndexOf("[BEGIN_ITEMS]") >= 0 Then
                    blnInItemsSection = True
                End If
            End While
            objTextFile.Close()

        Finally
            If objTextFile Is Nothing = False Then
                objTextFile.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new store from a file and returns its ID. lngStoreId is the ID written in the file
    ''' and is kept as the new store's imported store ID. If a line fails to parse, the store and
    ''' everything added so far stay in place.
    ''' </summary>
    Public Function Import(ByVal strFilePath As String, ByVal lngStoreId As Long, _
       ByVal strImportStoreName As String) As Long
        '*******************************************************************
        ' "Import" will be basically used to add a whole new store, as opposed to "update".
        ' Departments and items will be added to the new store based on this import.  

        ' This function takes a saved store file path/name as argument, reads the file and creates
        ' and returns a the new store ID.

        ' Update() was a similar method initially designed to update the store information.
        ' Import() now retains most of the previous Update() code, but is changed significantly
        ' to accomodate adding, not updating, the store data. The bottom line:  Update() has not
        ' been updated to the same stability level as Import().


        ' This hash table is used to map imported department IDs to the newly created data file 
        ' department IDs for each new item being added.
        Dim deptTable As New Hashtable

        Dim blnInDepartmentsSection As Boolean = False
        Dim blnInItemsSection As Boolean = False
        Dim lngNewDeptID As Long

        Dim objTextFile As System.IO.StreamReader = Nothing
        Dim strLine As String
        Dim objSelectedStore As CStore
        Dim objDepartment As CDepartment
        Dim objImportedItem As CItem
        Dim lngNewStoreID As Long

        objSelectedStore = New CStore(objFileStoreItems)
        objDepartment = New CDepartment
        objImportedItem = New CItem

        Try
            objTextFile = New System.IO.StreamReader(strFilePath)

            ' Called on this object, so from here on this object's lngID is the new store.
            lngNewStoreID = lngCreateNew()
            objSelectedStore.Load(lngNewStoreID)
            objSelectedStore.strName = strImportStoreName
            objSelectedStore.lngImportedStoreID = lngStoreId
            objSelectedStore.Save()

            While objTextFile.Peek <> -1
                strLine = objTextFile.ReadLine

                '*********
                ' Look for the exit criteria first, so we don't get caught incorrectly
                ' on the enter criteria.

                ' If the text file data has read the end of the departments section, quit reading departments.
                If strLine.IndexOf("[END_DEPARTMENTS]") >= 0 Then
                    blnInDepartmentsSection = False
                End If

                ' If the text file data has reached the end of the items section, quit collecting items.
                If strLine.IndexOf("[END_ITEMS]") >= 0 Then
                    blnInItemsSection = False
                End If

                '*********
                ' If still in the departments section collect departments.
                If blnInDepartmentsSection = True Then
                    ' If this is beginning of departments data, parse and store 
                    ' department data.
                    objDepartment.lngID = CLng(strFieldValue(strLine, 1))
                    objDepartment.strName = strFieldValue(strLine, 2)
                    objDepartment.blnShow = CBool(strFieldValue(strLine, 3))

                    ' A hidden department is hidden at once, before any of its items exist, so
                    ' items added later are not hidden by this. Hashtable.Add throws on a repeated
                    ' key, so a file listing the same department ID twice stops the import.
                    lngNewDeptID = objSelectedStore.AddDepartment(objDepartment.strName, objDepartment.lngID)
                    If objDepartment.blnShow = False Then
                        objSelectedStore.HideDepartment(lngNewDeptID)
                    End If
                    '  Keep track of the department ID map between import files and this data file.
                    deptTable.Add(objDepartment.lngID, lngNewDeptID)
                End If

                '*********
                ' If still in the items section collect items.
                If blnInItemsSection = True Then
                    ' If this is beginning of items data, parse and store 
                    ' item data.
                    objImportedItem.lngID = CLng(strFieldValue(strLine, 1))
                    objImportedItem.strName = strFieldValue(strLine, 2)
                    objImportedItem.decPrice = Decimal.Parse(strFieldValue(strLine, 3), CultureInfo.InvariantCulture)
                    ' Keys go in as Long and are looked up with CLng, because a boxed Integer key
                    ' would not match a boxed Long one. A department ID missing from the table
                    ' gives Nothing, which CLng turns into 0.
                    objImportedItem.lngDeptID = CLng(deptTable.Item(CLng(strFieldValue(strLine, 4))))
                    objImportedItem.strPackageType = strFieldValue(strLine, 5)
                    objImportedItem.blnSoldByWeight = CBool(strFieldValue(strLine, 6))
                    objImportedItem.blnShow = CBool(strFieldValue(strLine, 7))
                    objImportedItem.lngStoreID = CLng(strFieldValue(strLine, 8))

                    objSelectedStore.AddItem(objImportedItem.strName, objImportedItem.decPrice, _
                                    objImportedItem.lngDeptID, objImportedItem.strPackageType, _
                                    objImportedItem.blnSoldByWeight, objImportedItem.lngID)
                End If

                '*********
                ' Look for the entrance criteria.
                If strLine.IndexOf("[BEGIN_DEPARTMENTS]") >= 0 Then
                    blnInDepartmentsSection = True
                End If
                If strLine.IndexOf("[BEGIN_ITEMS]") >= 0 Then
                    blnInItemsSection = True
                End If
            End While
            objTextFile.Close()
            ' The Finally still runs after this Return and closes the reader.
            Return lngNewStoreID

        Finally
            If objTextFile Is Nothing = False Then
                objTextFile.Close()
            End If
        End Try
    End Function
End Class
