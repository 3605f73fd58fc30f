' Keeps store items as comma-separated rows in a text file in the Data folder beside the
' executable. Each row holds the ID, name, price, department ID, package type, sold-by-weight
' flag, show flag, store ID and imported item ID. Add assigns the highest existing ID plus one and
' marks the item shown. Update, Show and Hide each read the current row with GetItem, remove it
' with Delete and append a rebuilt row under the same ID, so a changed row moves to the end of the
' file. The a_ functions scan every row and collect the IDs that match a store, and for some of
' them also the show flag and a department.
Imports System.IO

Public Class CFileStoreItems
#Region "Declarations"
    ''' <summary>
    ''' Folder for the data file; every method joins it with the file name to get the path.
    ''' </summary>
    Private c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Private Const c_strFileName As String = "StoreItems.txt"
    Private Const c_strDelimiter As String = ","
#End Region

#Region "CRUD"
    ''' <summary>
    ''' Overload for items not brought in by import; it passes 0 as the imported item ID.
    ''' </summary>
    Public Function Add(ByVal strName As String, ByVal decPrice As Decimal, ByVal lngDeptID As Long, ByVal strPackageType As String, ByVal blnSoldByWeight As Boolean, ByVal lngStoreID As Long) As Long
        Return Add(strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, lngStoreID, 0)
    End Function

    ''' <summary>
    ''' Returns the new ID. For example, rows with IDs 2, 9 and 4 give a maximum of 9, so the new
    ''' row gets 10. With no file the ID is 1.
    ''' </summary>
    Public Function Add(ByVal strName As String, ByVal decPrice As Decimal, ByVal lngDeptID As Long, ByVal strPackageType As String, ByVal blnSoldByWeight As Boolean, ByVal lngStoreID As Long, ByVal lngImportedItemID As Long) As Long

#Region "Vars"
        Dim lngMaxID As Long = 0
        Dim lngRowID As Long = 0
        Dim lngNewID As Long
        Dim srReader As StreamReader
        Dim strLine As String
        Dim swWriter As StreamWriter
#End Region

        Try

#Region "Get the Max ID"
            ' Without the file there are no rows, so the maximum stays 0.
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1
                    strLine = srReader.ReadLine
                    lngRowID = strFieldValue(strLine, 1)
                    If lngRowID > lngMaxID Then
                        lngMaxID = lngRowID
                    End If
                End While
                srReader.Close()
            End If
#End Region

            lngNewID = lngMaxID + 1

#Region "Add new item to store item file"
            ' Append mode creates the file if it is missing. Commas are dropped from the name and
            ' package type, and the price is written in the invariant culture, so no field splits.
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                ' Booleans concatenate as True or False, which CBool and the implicit conversions
                ' in GetItem read back. Field 7 is written as True, so a new item is shown at
                ' once.
                .WriteLine(lngNewID & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & Replace(strPackageType, c_strDelimiter, String.Empty) & c_strDelimiter & blnSoldByWeight & c_strDelimiter & True & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
            End With
            swWriter.Close()

            Return lngNewID

#End Region

        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Changes the name, price, department, package type and sold-by-weight flag of one item. The
    ''' show flag, store ID and imported item ID are carried over from the current row. GetItem has
    ''' to run before Delete, because Delete removes that row.
    ''' </summary>
    Public Sub Update(ByVal lngStoreItemID As Long, ByVal strNewName As String, ByVal decNewPrice As Decimal, ByVal lngNewDeptID As Long, ByVal strNewPackageType As String, ByVal blnNewSoldByWeight As Boolean)

#Region "Vars"
        Dim strName As String
        Dim decPrice As Decimal
        Dim lngDeptID As Long
        Dim strPackageType As String
        Dim blnSoldByWeight As Boolean
        Dim blnShow As Boolean
        Dim lngStoreID As Long
        Dim lngImportedItemID As Long
        Dim swWriter As StreamWriter
#End Region

        Try

#Region "GetItem"
            GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
#End Region

            Me.Delete(lngStoreItemID)

#Region "Add edited item to store item file"
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                ' The row is rebuilt with the same ID and the same field order as Add, and commas
                ' are dropped from the new text fields for the same reason as in Add.
                .WriteLine(lngStoreItemID & c_strDelimiter & Replace(strNewName, c_strDelimiter, String.Empty) & c_strDelimiter & decNewPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngNewDeptID & c_strDelimiter & Replace(strNewPackageType, c_strDelimiter, String.Empty) & c_strDelimiter & blnNewSoldByWeight & c_strDelimiter & blnShow & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
            End With
            swWriter.Close()
#End Region

        Finally
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Drops every row whose ID field equals the ID and collects the rest into one string with CRLF
    ''' line endings. It then rewrites the whole file with that string.
    ''' </summary>
    Public Sub Delete(ByVal lngStoreItemID As Long)
#Region "Vars"
        Dim srReader As StreamReader
        Dim swWriter As StreamWriter
        Dim strLines As String
        Dim strLine As String
#End Region

        Try

#Region "Get lines back from file excluding the one to delete"
            srReader = New StreamReader(c_strDataDirectory & c_strFileName)
            While srReader.Peek <> -1
                strLine = srReader.ReadLine
                If CLng(strFieldValue(strLine, 1)) <> lngStoreItemID Then
                    strLines = strLines & strLine & vbCrLf
                End If
            End While
            srReader.Close()
#End Region

#Region "Clear and overwrite the file with the good lines"
            ' Append False truncates the file, so it ends up holding only the kept rows, or
            ' nothing if none remain.
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, False)
            swWriter.Write(strLines)
            swWriter.Close()
#End Region

        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Overload for callers that do not need the imported item ID; it reads that value into a local
    ''' variable and discards it.
    ''' </summary>
    Public Sub GetItem(ByVal lngStoreItemID As Long, ByRef strName As String, ByRef decPrice As Decimal, ByRef lngDeptID As Long, ByRef strPackageType As String, ByRef blnSoldByWeight As Boolean, ByRef blnShow As Boolean, ByRef lngStoreID As Long)
        Dim lngImportedItemID As Long = 0
        GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
    End Sub
    ''' <summary>
    ''' Reads the first row with a matching ID into the ByRef outputs and stops. If no row matches,
    ''' the outputs keep the values passed in.
    ''' </summary>
    Public Sub GetItem(ByVal lngStoreItemID As Long, ByRef strName As String, ByRef decPrice As Decimal, ByRef lngDeptID As Long, ByRef strPackageType As String, ByRef blnSoldByWeight As Boolean, ByRef blnShow As Boolean, ByRef lngStoreID As Long, ByRef lngImportedItemID As Long)

#Region "Vars"
        Dim srReader As StreamReader
        Dim strLine As String
#End Region

        Try
            srReader = New StreamReader(c_strDataDirectory & c_strFileName)
            While srReader.Peek <> -1
                strLine = srReader.ReadLine
                If CLng(strFieldValue(strLine, 1)) = lngStoreItemID Then
                    strName = strFieldValue(strLine, 2)
                    ' The price is parsed in the invariant culture to match how Add and Update
                    ' write it. The other numeric and Boolean fields are turned from strings by
                    ' implicit conversion.
                    decPrice = Decimal.Parse(strFieldValue(strLine, 3), CultureInfo.InvariantCulture)
                    lngDeptID = strFieldValue(strLine, 4)
                    strPackageType = strFieldValue(strLine, 5)
                    blnSoldByWeight = strFieldValue(strLine, 6)
                    blnShow = strFieldValue(strLine, 7)
                    lngStoreID = strFieldValue(strLine, 8)
                    ' An empty ninth field is read as 0 instead of being converted, because an
                    ' empty string cannot be converted to Long.
                    If strFieldValue(strLine, 9) = String.Empty Then
                        lngImportedItemID = 0
                    Else
                        lngImportedItemID = strFieldValue(strLine, 9)
                    End If
                    Exit While
                End If
            End While
            srReader.Close()
        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
        End Try

    End Sub

#End Region

#Region "a_ collections"
    ''' <summary>
    ''' Returns the IDs of the shown items of one store in ascending order. It returns Nothing when
    ''' the file is missing or no row matches.
    ''' </summary>
    Public Function a_GetStoreItemIDsShown(ByVal lngStoreID As Long) As Long()

#Region "Vars"
        Dim alngIDs() As Long
        Dim lngIndex As Integer = 0
        Dim lngID As Long
        Dim srReader As StreamReader
        Dim strLine As String
#End Region

        Try

#Region "Find IDs and add to array"
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1
                    strLine = srReader.ReadLine
                    ' And does not short-circuit, so fields 7 and 8 are converted on every row,
                    ' not only on rows where the item is shown.
                    If CBool(strFieldValue(strLine, 7)) = True And CLng(strFieldValue(strLine, 8)) = lngStoreID Then
                        lngID = strFieldValue(strLine, 1)
                        ' ReDim Preserve adds one slot per match and keeps the earlier IDs, so the
                        ' array length always equals lngIndex.
                        ReDim Preserve alngIDs(lngIndex)
                        alngIDs(lngIndex) = lngID
                        lngIndex = lngIndex + 1
                    End If
                End While
                srReader.Close()
            End If
#End Region

#Region "Order to pass back"
            If Not alngIDs Is Nothing Then
                Array.Sort(alngIDs)
            End If
            Return alngIDs
#End Region

        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns the IDs of all items of one store, shown or hidden, in file order because this
    ''' function does not sort. It returns Nothing when the file is missing or no row matches.
    ''' </summary>
    Public Function a_GetStoreItemIDs(ByVal lngStoreID As Long) As Long()

#Region "Vars"
        Dim alngIDs() As Long
        Dim lngIndex As Integer = 0
        Dim lngID As Long
        Dim srReader As StreamReader
        Dim strLine As String
#End Region

        Try

#Region "Find IDs and add to array"
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1
                    strLine = srReader.ReadLine
                    If CLng(strFieldValue(strLine, 8)) = lngStoreID Then
                        lngID = strFieldValue(strLine, 1)
                        ReDim Preserve alngIDs(lngIndex)
                        alngIDs(lngIndex) = lngID
                        lngIndex = lngIndex + 1
                    End If
                End While
                srReader.Close()
            End If
#End Region

            ' Update, Show and Hide move a changed row to the end of the file, so the order here
            ' can differ from ID order.
            Return alngIDs

        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Narrows the shown items of a store to one department, field 4, and returns their IDs sorted,
    ''' or Nothing when none match.
    ''' </summary>
    Public Function a_GetStoreDeptItemIDsShown(ByVal lngStoreID As Long, ByVal lngDeptID As Long) As Long()

#Region "Vars"
        Dim alngIDs() As Long
        Dim lngIndex As Integer = 0
        Dim lngID As Long
        Dim srReader As StreamReader
        Dim strLine As String
#End Region

        Try

#Region "Find IDs and add to array"
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1
                    strLine = srReader.ReadLine
                    If CBool(strFieldValue(strLine, 7)) = True And CLng(strFieldValue(strLine, 4)) = lngDeptID And CLng(strFieldValue(strLine, 8)) = lngStoreID Then
                        lngID = strFieldValue(strLine, 1)
                        ReDim Preserve alngIDs(lngIndex)
                        alngIDs(lngIndex) = lngID
                        lngIndex = lngIndex + 1
                    End If
                End While
                srReader.Close()
            End If
#End Region

#Region "Order to pass back"
            If Not alngIDs Is Nothing Then
                Array.Sort(alngIDs)
            End If
            Return alngIDs
#End Region

        Finally
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
        End Try

    End Function
#End Region

#Region "Hide/Show"
    ''' <summary>
    ''' Sets the show flag of one item to True and keeps every other field. It reads the row,
    ''' deletes it and appends it again under the same ID.
    ''' </summary>
    Public Sub Show(ByVal lngStoreItemID As Long)

#Region "Vars"
        Dim strName As String
        Dim decPrice As Decimal
        Dim lngDeptID As Long
        Dim strPackageType As String
        Dim blnSoldByWeight As Boolean
        Dim blnShow As Boolean
        Dim lngStoreID As Long
        Dim lngImportedItemID As Long
        Dim swWriter As StreamWriter
#End Region

        Try

#Region "GetItem"
            GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
#End Region

            Me.Delete(lngStoreItemID)

#Region "Add edited item to store item file"
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                ' Name and package type are written back exactly as GetItem read them; only field
                ' 7 differs from the current row.
                .WriteLine(lngStoreItemID & c_strDelimiter & strName & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & strPackageType & c_strDelimiter & blnSoldByWeight & c_strDelimiter & True & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
            End With
            swWriter.Close()
#End Region

        Finally
            ' Closes the writer if an exception left it open; on a normal run it is already
            ' closed.
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of Show that writes False into field 7. The item then drops out of the shown
    ''' lists but still appears in a_GetStoreItemIDs.
    ''' </summary>
    Public Sub Hide(ByVal lngStoreItemID As Long)

#Region "Vars"
        Dim strName As String
        Dim decPrice As Decimal
        Dim lngDeptID As Long
        Dim strPackageType As String
        Dim blnSoldByWeight As Boolean
        Dim blnShow As Boolean
        Dim lngStoreID As Long
        Dim lngImportedItemID As Long
        Dim swWriter As StreamWriter
#End Region

        Try

#Region "GetItem"
            GetItem(lngStoreItemID, strName, decPrice, lngDeptID, strPackageType, blnSoldByWeight, blnShow, lngStoreID, lngImportedItemID)
#End Region

            Me.Delete(lngStoreItemID)

#Region "Add edited item to store item file"
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                .WriteLine(lngStoreItemID & c_strDelimiter & strName & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & lngDeptID & c_strDelimiter & strPackageType & c_strDelimiter & blnSoldByWeight & c_strDelimiter & False & c_strDelimiter & lngStoreID & c_strDelimiter & lngImportedItemID)
            End With
            swWriter.Close()
#End Region

        Finally
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Sub
#End Region

End Class
