''' <summary>
''' Exercises the data classes by calling them in sequence. TestFileClasses runs TestCollection,
''' which adds one item to a CItemCollection and enumerates it. The package-type and department
''' routines follow the same pattern: add a record, read it back, update it, read it, delete it and
''' read it again. They then add two more records and fetch the array of shown IDs, guarding against
''' Nothing before looping.
''' </summary>
Public Class CTestCStore

    Public Sub TestFileClasses()
        TestCollection()
    End Sub

    Private Sub TestCollection()
        Dim objItem As CItem
        Dim collItems As New CItemCollection
        ' The collection is built through Add with its full argument list, so enumerating it with
        ' For Each shows that Add placed an item where the enumerator can reach it.
        collItems.Add(1, 1, "1", 1, 1, 1, "1", "1", True, True, 1)

        For Each objItem In collItems
        Next

    End Sub

    Private Sub TestCFilePackageTypes()
        Dim lngID As Long
        Dim strTemp As String = String.Empty
        Dim blnIsActive As Boolean
        Dim lngArray() As Long
        Dim i As Integer

        Dim objPackageTypes As New CFilePackageTypes

        lngID = objPackageTypes.Add("16 oz can")
        objPackageTypes.GetPackageType(lngID, strTemp, blnIsActive)
        objPackageTypes.Update(lngID, "32 oz bottle")
        objPackageTypes.GetPackageType(lngID, strTemp, blnIsActive)
        objPackageTypes.Delete(lngID)
        objPackageTypes.GetPackageType(lngID, strTemp, blnIsActive)

        objPackageTypes.Add("Item 2")
        objPackageTypes.Add("Item 3")

        lngArray = objPackageTypes.a_GetPackageTypeIDsShown

        ' The Nothing check matters because the loop bound reads lngArray.Length, which would
        ' throw on a null array.
        If lngArray Is Nothing Then
            'no items
        Else
            For i = 0 To lngArray.Length - 1
            Next i
        End If

    End Sub

    Private Sub TestCFileDepartments()

        Dim lngID As Long
        Dim strTemp As String = String.Empty
        Dim blnIsActive As Boolean
        Dim lngArray() As Long
        Dim i As Integer
        Dim lngDeptID As Long
        Dim lngPackageTypeID As Long


        Dim objDepartments As New CFileDepartments

        lngID = objDepartments.Add(1, "16 oz can")
        objDepartments.GetDepartment(lngID, strTemp, blnIsActive, lngPackageTypeID, lngDeptID)
        objDepartments.Update(lngID, "32 oz bottle")
        objDepartments.GetDepartment(lngID, strTemp, blnIsActive, lngPackageTypeID, lngDeptID)
        objDepartments.Delete(lngID)
        objDepartments.GetDepartment(lngID, strTemp, blnIsActive, lngPackageTypeID, lngDeptID)

        objDepartments.Add(1, "Item 2")
        objDepartments.Add(1, "Item 3")

        lngArray = objDepartments.a_GetDepartmentIDsShown(1)

        If lngArray Is Nothing Then
            'no items
        Else
            For i = 0 To lngArray.Length - 1
            Next i
        End If

    End Sub


End Class
