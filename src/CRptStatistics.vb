' Builds a one-row statistics report for one store over a date range. GetDataSet loads every saved
' list of the store and keeps only lists dated from datBegin up to, but not including, datEnd. For
' those lists it accumulates counts, totals, extremes and one merged item collection, while a
' progress form shows which list is being processed. CreateDataset writes those figures into a
' table shaped by MakeReportDataTable, and ConvertItemsToString turns three re-sorted views of the
' merged items into text. MakeItemsTable, AddItems and MakeRelation build a child item table keyed
' by the same ReportID value and the relation that joins it to the report table.
Option Strict Off

Imports GroceryList.CItem

Public Class CRptStatistics
    ''' <summary>
    ''' Chooses which value ConvertItemsToString puts before each item name: the quantity, the unit
    ''' price or the extended price. The two prices are formatted as currency.
    ''' </summary>
    Private Enum Field As Long
        Quantity
        Price
        ExtendedPrice
    End Enum

    ''' <summary>
    ''' Returns a DataSet holding one table, ReportData, with a single row. The lists arrive from
    ''' CSavedLists.objGetStoreLists already sorted by date. Because the comparisons below are
    ''' strict, when two lists tie for most or least expensive, or for least items, the one reached
    ''' first is kept. The progress form is created here and is closed and disposed before
    ''' returning.
    ''' </summary>
    Public Function GetDataSet(ByVal lngStoreID As Long, ByVal datBegin As Date, ByVal datEnd As Date, ByVal objFileListItems As CFileListItems2, ByVal objFileStoreItems As CFileStoreItems2) As DataSet
        Dim objSavedLists As New CSavedLists
        Dim intNumLists As Integer = 0
        Dim decTotalSpent As Decimal = 0
        Dim decMostExpensiveListTotal As Decimal = 0
        Dim lngMostExpensiveListID As Long = 0
        ' If no list falls in the range, this maximum value is what reaches the
        ' LeastExpensiveListTotal column.
        Dim decLeastExpensiveListTotal As Decimal = Decimal.MaxValue 'Sets the first value to the highest value then makes the next value smaller.
        Dim strMostExpensiveListName As String = String.Empty
        Dim lngLeastExpensiveListID As Long = 0
        Dim datMostExpensiveListDate As Date
        Dim datLeastExpensiveListDate As Date
        Dim strLeastExpensiveListName As String = String.Empty
        Dim intNumItems As Integer
        Dim intItemCount As Integer = 0
        Dim dblAvgItems As Double = 0
        Dim intMostItemsOnList As Integer = 0
        ' If no list falls in the range, this maximum value is what reaches the LeastItemsOnList
        ' column.
        Dim intLeastItemsOnList As Integer = Integer.MaxValue 'Sets the first value to the highest value then makes the next value smaller.
        Dim lngMostItemsListID As Long = 0
        Dim lngLeastItemsListID As Long = 0
        Dim decTotal As Decimal
        Dim objItemCollection As New CItemCollection
        Dim objNewItemCollection As CItemCollection
        Dim objNewList As CList
        Dim dblAvgSpent As Double = 0
        Dim frmProgress As FrmReportProgress
        Dim intCurrentList As Integer = 0
        Dim colLists As CListCollection

        frmProgress = New FrmReportProgress
        frmProgress.Show()
        ' Update forces the form to paint at once, because the loading below runs on the UI thread
        ' before the message loop gets another turn.
        frmProgress.Update()
        colLists = objSavedLists.objGetStoreLists(lngStoreID, objFileListItems, objFileStoreItems)
        frmProgress.pbStatus.Minimum = 1
        frmProgress.pbStatus.Maximum = colLists.Count
        For Each objNewList In colLists
            intCurrentList = intCurrentList + 1
            frmProgress.pbStatus.Value = intCurrentList
            frmProgress.lblStatus.Text = "Processing " & objNewList.strLongName
            frmProgress.lblStatus.Update()
            ' The range includes a list dated exactly datBegin and skips one dated exactly datEnd.
            If objNewList.datDate >= datBegin And objNewList.datDate < datEnd Then
                intNumLists = intNumLists + 1
                ' DoEvents lets the progress form repaint and respond between lists, since the
                ' loop otherwise holds the UI thread.
                My.Application.DoEvents()

                ' lngItemCount is narrowed to Integer implicitly under Option Strict Off, and a
                ' value above Integer.MaxValue would raise an overflow here.
                intNumItems = objNewList.lngItemCount
                intItemCount = intItemCount + intNumItems
                decTotal = objNewList.decTotal
                decTotalSpent = decTotalSpent + decTotal
                ' The running maximum starts at zero, so a list whose total is zero or less never
                ' becomes the most expensive. If no list qualifies, the ID stays 0, the name stays
                ' empty and the date keeps the default Date value.
                If decTotal > decMostExpensiveListTotal Then
                    lngMostExpensiveListID = objNewList.lngID
                    decMostExpensiveListTotal = decTotal
                    strMostExpensiveListName = objNewList.strName
                    datMostExpensiveListDate = objNewList.datDate
                End If
                If decTotal < decLeastExpensiveListTotal Then
                    lngLeastExpensiveListID = objNewList.lngID
                    decLeastExpensiveListTotal = decTotal
                    strLeastExpensiveListName = objNewList.strName
                    datLeastExpensiveListDate = objNewList.datDate
                End If
                ' Starting from zero, a list with no items is never recorded as the one with the
                ' most items.
                If intNumItems > intMostItemsOnList Then
                    lngMostItemsListID = objNewList.lngID
                    intMostItemsOnList = intNumItems
                End If
                If intNumItems < intLeastItemsOnList Then
                    lngLeastItemsListID = objNewList.lngID
                    intLeastItemsOnList = intNumItems
                End If

                ' The items of every qualifying list are merged into one running collection, so
                ' the three item rankings cover the whole range.
                objNewItemCollection = objNewList.objGetAllItems
                objItemCollection = AddItemsToCollection(objItemCollection, objNewItemCollection)
            End If
        Next
        ' Guards both averages against division by zero when no list falls in the range; they then
        ' stay 0. The / operator gives a Double from the integer counts, so 7 items over 2 lists
        ' gives 3.5. The Decimal average is converted to Double implicitly.
        If intNumLists > 0 Then
            dblAvgItems = intItemCount / intNumLists
            dblAvgSpent = decTotalSpent / intNumLists
        End If
        Dim dstReportData As DataSet
        ' The argument order must match CreateDataset's parameter list exactly. Many neighbouring
        ' parameters share a type, so a swap would still compile.
        dstReportData = CreateDataset(datBegin, datEnd, intNumLists, decTotalSpent, dblAvgSpent, intItemCount, dblAvgItems, lngMostExpensiveListID, decMostExpensiveListTotal, _
                                             strMostExpensiveListName, datMostExpensiveListDate, lngLeastExpensiveListID, _
                                             decLeastExpensiveListTotal, strLeastExpensiveListName, datLeastExpensiveListDate, _
                                             intMostItemsOnList, intLeastItemsOnList, objItemCollection)
        frmProgress.lblStatus.Text = "Displaying Report..."
        frmProgress.lblStatus.Update()

        frmProgress.Close()
        frmProgress.Dispose()
        Return dstReportData
    End Function

    ''' <summary>
    ''' Merges objNewItems into objItems by item ID and returns objItems itself, which is changed in
    ''' place. An unknown ID is appended. For a known ID the quantities are added, the name is
    ''' replaced by the newer one and the price becomes the quantity-weighted average of both
    ''' prices.
    ''' </summary>
    Public Function AddItemsToCollection(ByVal objItems As CItemCollection, ByVal objNewItems As CItemCollection) As CItemCollection
        Dim objItem As CItem
        Dim intIndex As Integer
        Dim objNewItem As CItem

        For Each objNewItem In objNewItems
            intIndex = objItems.IndexOf(objNewItem.lngID)
            If intIndex >= 0 Then
                objItem = objItems.Item(intIndex)
                'Update price
                If objItem.decPrice <> objNewItem.decPrice Then
                    ' When the two quantities cancel to zero, the division is skipped and the held
                    ' price is kept before rounding.
                    If objNewItem.dblQuantity + objItem.dblQuantity <> 0 Then
                        ' Example: holding 2 at 1.00 and adding 3 at 2.00 gives (3*2.00 +
                        ' 2*1.00)/(3+2) = 8/5 = 1.60. Under Option Strict Off the Double
                        ' quantities make this a Double calculation, which is converted back to
                        ' Decimal on assignment.
                        objItem.decPrice = (objNewItem.dblQuantity * objNewItem.decPrice + objItem.dblQuantity * objItem.decPrice) / (objNewItem.dblQuantity + objItem.dblQuantity)
                    End If
                    ' Decimal.Round to two places rounds halves to the even digit, so 1.125
                    ' becomes 1.12 and 1.135 becomes 1.14.
                    objItem.decPrice = Decimal.Round(objItem.decPrice, 2)
                End If
                objItem.dblQuantity = objItem.dblQuantity + objNewItem.dblQuantity
                objItem.strName = objNewItem.strName
                ' Removing and re-adding moves the merged item to the end. The order does not
                ' matter here, because CreateDataset sorts the collection before reading it.
                objItems.RemoveAt(intIndex)
                objItems.Add(objItem)
            Else
                objItems.Add(objNewItem)
            End If
        Next
        Return objItems
    End Function

    ''' <summary>
    ''' Copies the computed figures into one new row with ReportID 1 and wraps the table in a new
    ''' DataSet. Every column name written here must exist in MakeReportDataTable, or the row
    ''' indexer throws.
    ''' </summary>
    Private Function CreateDataset(ByVal datBeginDate As Date, ByVal datEndDate As Date, ByVal intTotalLists As Integer, ByVal decTotalSpent As Decimal, ByVal dblAvgSpent As Double, ByVal intTotalItems As Integer, ByVal dblAvgItems As Double, ByVal lngMostExpensiveListId As Long, ByVal decMostExpensiveListTotal As Decimal, ByVal strMostExpensiveListName As String, ByVal datMostExpensiveListDate As Date, ByVal lngLeastExpensiveListId As Long, ByVal decLeastExpensiveListTotal As Decimal, ByVal strLeastExpensiveListName As String, ByVal datLeastExpensiveListDate As Date, ByVal intMostItemsOnList As Integer, ByVal intLeastItemsOnList As Integer, ByVal objItemCollection As CItemCollection) As DataSet

        Dim dstReportData As New DataSet

        Dim rowReportData As DataRow
        Dim tblReportData As DataTable = MakeReportDataTable()

        rowReportData = tblReportData.NewRow()
        rowReportData.Item("ReportID") = 1
        rowReportData.Item("BeginDate") = datBeginDate
        rowReportData.Item("EndDate") = datEndDate
        rowReportData.Item("TotalLists") = intTotalLists
        rowReportData.Item("TotalSpent") = decTotalSpent
        rowReportData.Item("AvgSpent") = dblAvgSpent
        rowReportData.Item("TotalItems") = intTotalItems
        rowReportData.Item("MostExpensiveListId") = lngMostExpensiveListId
        rowReportData.Item("MostExpensiveListTotal") = decMostExpensiveListTotal
        rowReportData.Item("MostExpensiveListName") = strMostExpensiveListName
        rowReportData.Item("MostExpensiveListDate") = datMostExpensiveListDate
        rowReportData.Item("LeastExpensiveListId") = lngLeastExpensiveListId
        rowReportData.Item("LeastExpensiveListTotal") = decLeastExpensiveListTotal
        rowReportData.Item("LeastExpensiveListName") = strLeastExpensiveListName
        rowReportData.Item("LeastExpensiveListDate") = datLeastExpensiveListDate
        rowReportData.Item("MostItemsOnList") = intMostItemsOnList
        rowReportData.Item("LeastItemsOnList") = intLeastItemsOnList
        rowReportData.Item("AvgItemsOnList") = dblAvgItems

        ' Each sort reorders the same collection in place, so each one must stay directly before
        ' the ConvertItemsToString call that reads it. At most the first 20 entries of each
        ' ordering are written.
        objItemCollection.SortByQuantity()
        rowReportData.Item("ItemsBoughtMost") = ConvertItemsToString(objItemCollection, 20, CRptStatistics.Field.Quantity)
        objItemCollection.SortByPrice()
        rowReportData.Item("MostExpensiveItems") = ConvertItemsToString(objItemCollection, 20, CRptStatistics.Field.Price)
        objItemCollection.SortByExtendedPrice()
        rowReportData.Item("ItemsMostMoneySpentOn") = ConvertItemsToString(objItemCollection, 20, CRptStatistics.Field.ExtendedPrice)

        tblReportData.Rows.Add(rowReportData)

        dstReportData.Tables.Add(tblReportData)

        Return dstReportData

    End Function

    ''' <summary>
    ''' Builds one line per item: the chosen value, two spaces, then the name, ending in CR LF. For
    ''' example, quantity 3 for Milk yields "3  Milk" and a line break. A shorter collection gives
    ''' fewer lines, and an empty one gives an empty string.
    ''' </summary>
    Private Function ConvertItemsToString(ByVal objItemCollection As CItemCollection, ByVal intNumItemsToReturn As Integer, ByVal BeginField As Field) As String
        Dim intCount As Integer
        Dim objItem As CItem
        Dim strReturnItems As String = String.Empty

        For intCount = 0 To intNumItemsToReturn - 1
            If intCount < objItemCollection.Count Then
                objItem = objItemCollection.Item(intCount)
                Select Case BeginField
                    Case Field.Quantity
                        strReturnItems = strReturnItems & objItem.dblQuantity & "  "
                    Case Field.Price
                        ' The C format uses the currency symbol and rules of the current culture.
                        strReturnItems = strReturnItems & objItem.decPrice.ToString("C") & "  "
                    Case Field.ExtendedPrice
                        strReturnItems = strReturnItems & objItem.decExtendedPrice.ToString("C") & "  "
                End Select
                strReturnItems = strReturnItems & objItem.strName & ControlChars.CrLf
            End If
        Next
        Return strReturnItems
    End Function

    ''' <summary>
    ''' Defines the ReportData schema, one typed column for each value CreateDataset writes. The
    ''' column types follow the values passed in: Long IDs are Int64, Integer counts are Int32,
    ''' money is Decimal, averages are Double and the three ranking texts are strings. MakeRelation
    ''' looks the table up by this name.
    ''' </summary>
    Private Function MakeReportDataTable() As DataTable
        ' Create a new DataTable.
        Dim tblReportData As New DataTable("ReportData")
        Dim colReportID As DataColumn
        Dim colBeginDate As DataColumn
        Dim colEndDate As DataColumn
        Dim colTotalLists As DataColumn
        Dim colTotalSpent As DataColumn
        Dim colAvgSpent As DataColumn
        Dim colTotalItems As DataColumn
        Dim colAvgItemsOnList As DataColumn
        Dim colMostExpensiveListId As DataColumn
        Dim colMostExpensiveListTotal As DataColumn
        Dim colMostExpensiveListName As DataColumn
        Dim colMostExpensiveListDate As DataColumn
        Dim colLeastExpensiveListId As DataColumn
        Dim colLeastExpensiveListTotal As DataColumn
        Dim colLeastExpensiveListName As DataColumn
        Dim colLeastExpensiveListDate As DataColumn
        Dim colMostItemsOnList As DataColumn
        Dim colLeastItemsOnList As DataColumn
        Dim colItemsBoughtMost As DataColumn
        Dim colMostExpensiveItems As DataColumn
        Dim colItemsMoneySpentOn As DataColumn

        colReportID = New DataColumn
        colReportID.DataType = System.Type.GetType("System.Int32")
        colReportID.ColumnName = "ReportID"
        tblReportData.Columns.Add(colReportID)
        colBeginDate = New DataColumn
        colBeginDate.DataType = System.Type.GetType("System.DateTime")
        colBeginDate.ColumnName = "BeginDate"
        tblReportData.Columns.Add(colBeginDate)
        colEndDate = New DataColumn
        colEndDate.DataType = System.Type.GetType("System.DateTime")
        colEndDate.ColumnName = "EndDate"
        tblReportData.Columns.Add(colEndDate)
        colTotalLists = New DataColumn
        colTotalLists.DataType = System.Type.GetType("System.Int32")
        colTotalLists.ColumnName = "TotalLists"
        tblReportData.Columns.Add(colTotalLists)
        colTotalSpent = New DataColumn
        colTotalSpent.DataType = System.Type.GetType("System.Decimal")
        colTotalSpent.ColumnName = "TotalSpent"
        tblReportData.Columns.Add(colTotalSpent)
        colAvgSpent = New DataColumn
        colAvgSpent.DataType = System.Type.GetType("System.Double")
        colAvgSpent.ColumnName = "AvgSpent"
        tblReportData.Columns.Add(colAvgSpent)
        colTotalItems = New DataColumn
        colTotalItems.DataType = System.Type.GetType("System.Int32")
        colTotalItems.ColumnName = "TotalItems"
        tblReportData.Columns.Add(colTotalItems)
        colMostExpensiveListId = New DataColumn
        colMostExpensiveListId.DataType = System.Type.GetType("System.Int64")
        colMostExpensiveListId.ColumnName = "MostExpensiveListId"
        tblReportData.Columns.Add(colMostExpensiveListId)
        colMostExpensiveListTotal = New DataColumn
        colMostExpensiveListTotal.DataType = System.Type.GetType("System.Decimal")
        colMostExpensiveListTotal.ColumnName = "MostExpensiveListTotal"
        tblReportData.Columns.Add(colMostExpensiveListTotal)
        colMostExpensiveListName = New DataColumn
        colMostExpensiveListName.DataType = System.Type.GetType("System.String")
        colMostExpensiveListName.ColumnName = "MostExpensiveListName"
        tblReportData.Columns.Add(colMostExpensiveListName)
        colMostExpensiveListDate = New DataColumn
        colMostExpensiveListDate.DataType = System.Type.GetType("System.DateTime")
        colMostExpensiveListDate.ColumnName = "MostExpensiveListDate"
        tblReportData.Columns.Add(colMostExpensiveListDate)
        colLeastExpensiveListId = New DataColumn
        colLeastExpensiveListId.DataType = System.Type.GetType("System.Int64")
        colLeastExpensiveListId.ColumnName = "LeastExpensiveListId"
        tblReportData.Columns.Add(colLeastExpensiveListId)
        colLeastExpensiveListTotal = New DataColumn
        colLeastExpensiveListTotal.DataType = System.Type.GetType("System.Decimal")
        colLeastExpensiveListTotal.ColumnName = "LeastExpensiveListTotal"
        tblReportData.Columns.Add(colLeastExpensiveListTotal)
        colLeastExpensiveListName = New DataColumn
        colLeastExpensiveListName.DataType = System.Type.GetType("System.String")
        colLeastExpensiveListName.ColumnName = "LeastExpensiveListName"
        tblReportData.Columns.Add(colLeastExpensiveListName)
        colLeastExpensiveListDate = New DataColumn
        colLeastExpensiveListDate.DataType = System.Type.GetType("System.DateTime")
        colLeastExpensiveListDate.ColumnName = "LeastExpensiveListDate"
        tblReportData.Columns.Add(colLeastExpensiveListDate)
        colMostItemsOnList = New DataColumn
        colMostItemsOnList.DataType = System.Type.GetType("System.Int32")
        colMostItemsOnList.ColumnName = "MostItemsOnList"
        tblReportData.Columns.Add(colMostItemsOnList)
        colLeastItemsOnList = New DataColumn
        colLeastItemsOnList.DataType = System.Type.GetType("System.Int32")
        colLeastItemsOnList.ColumnName = "LeastItemsOnList"
        tblReportData.Columns.Add(colLeastItemsOnList)
        colAvgItemsOnList = New DataColumn
        colAvgItemsOnList.DataType = System.Type.GetType("System.Double")
        colAvgItemsOnList.ColumnName = "AvgItemsOnList"
        tblReportData.Columns.Add(colAvgItemsOnList)
        colItemsBoughtMost = New DataColumn
        colItemsBoughtMost.DataType = System.Type.GetType("System.String")
        colItemsBoughtMost.ColumnName = "ItemsBoughtMost"
        tblReportData.Columns.Add(colItemsBoughtMost)
        colMostExpensiveItems = New DataColumn
        colMostExpensiveItems.DataType = System.Type.GetType("System.String")
        colMostExpensiveItems.ColumnName = "MostExpensiveItems"
        tblReportData.Columns.Add(colMostExpensiveItems)
        colItemsMoneySpentOn = New DataColumn
        colItemsMoneySpentOn.DataType = System.Type.GetType("System.String")
        ' The variable name differs from the column name, and CreateDataset writes to
        ' ItemsMostMoneySpentOn, the name set here.
        colItemsMoneySpentOn.ColumnName = "ItemsMostMoneySpentOn"
        tblReportData.Columns.Add(colItemsMoneySpentOn)

        Return tblReportData

    End Function

    ''' <summary>
    ''' Defines the schema of a child table of item rows. Its ReportID is Int32 like the parent's,
    ''' which a DataRelation between the two columns requires.
    ''' </summary>
    Private Function MakeItemsTable() As DataTable
        ' Create a new DataTable.
        Dim tblItemsBoughtMost As New DataTable("ItemsBoughtMost")
        ' Declare variables for DataColumn objects.
        Dim colReportID As DataColumn
        Dim colDepartmentName As DataColumn
        Dim colItemName As DataColumn
        Dim colQuantity As DataColumn
        Dim colPackageTypeName As DataColumn
        Dim colItemPrice As DataColumn

        colReportID = New DataColumn
        colReportID.DataType = System.Type.GetType("System.Int32")
        colReportID.ColumnName = "ReportID"
        tblItemsBoughtMost.Columns.Add(colReportID)

        colDepartmentName = New DataColumn
        colDepartmentName.DataType = System.Type.GetType("System.String")
        colDepartmentName.ColumnName = "DepartmentName"
        tblItemsBoughtMost.Columns.Add(colDepartmentName)
        colItemName = New DataColumn
        colItemName.DataType = System.Type.GetType("System.String")
        colItemName.ColumnName = "ItemName"
        tblItemsBoughtMost.Columns.Add(colItemName)
        colQuantity = New DataColumn
        colQuantity.DataType = System.Type.GetType("System.Double")
        colQuantity.ColumnName = "Quantity"
        tblItemsBoughtMost.Columns.Add(colQuantity)
        colPackageTypeName = New DataColumn
        colPackageTypeName.DataType = System.Type.GetType("System.String")
        colPackageTypeName.ColumnName = "PackageTypeName"
        tblItemsBoughtMost.Columns.Add(colPackageTypeName)
        colItemPrice = New DataColumn
        colItemPrice.DataType = System.Type.GetType("System.Decimal")
        colItemPrice.ColumnName = "Price"
        tblItemsBoughtMost.Columns.Add(colItemPrice)

        Return tblItemsBoughtMost
    End Function

    ''' <summary>
    ''' Appends one row per item to a table that must have the columns defined by MakeItemsTable.
    ''' Every row gets ReportID 1, which ties it to the single ReportData row. The Price column
    ''' receives the extended price, not the unit price.
    ''' </summary>
    Public Sub AddItems(ByVal objItems As CItemCollection, ByVal tblItemsBoughtMost As DataTable)
        Dim rowSubReportData As DataRow
        Dim objItem As CItem
        For Each objItem In objItems
            rowSubReportData = tblItemsBoughtMost.NewRow()
            rowSubReportData.Item("ReportID") = 1
            rowSubReportData.Item("DepartmentName") = objItem.strDeptName
            rowSubReportData.Item("ItemName") = objItem.strName
            rowSubReportData.Item("Quantity") = objItem.dblQuantity
            rowSubReportData.Item("PackageTypeName") = objItem.strPackageType
            rowSubReportData.Item("Price") = objItem.decExtendedPrice
            tblItemsBoughtMost.Rows.Add(rowSubReportData)
        Next
    End Sub

    ''' <summary>
    ''' The ReportData and ItemsBoughtMost tables must both already be in the dataset; a missing
    ''' table makes the lookup return Nothing and the column access fail. The relation is returned
    ''' without being added to the dataset's Relations, so the caller must add it.
    ''' </summary>
    Private Function MakeRelation(ByVal dstReportData As DataSet) As DataRelation
        ' Create a variable to hold the child column in the relationship. Get the child
        ' column from a column in the child table in the DataSet.
        Dim colParentColumn As DataColumn
        Dim colChildColumn As DataColumn
        Dim relItemsBoughtMost As DataRelation
        colParentColumn = dstReportData.Tables("ReportData").Columns("ReportID")

        colChildColumn = dstReportData.Tables("ItemsBoughtMost").Columns("ReportID")

        ''Now make the relationship, passing in the name of the relationship as the first parameter,
        ''the parent column that holds the values as the second parameter, and the
        ''child column that holds the values as the third parameter. Note that the values in the columns
        ''have to be of the same data type.
        relItemsBoughtMost = _
         New DataRelation("ItemsBoughtMost", colParentColumn, colChildColumn)

        Return relItemsBoughtMost
    End Function

End Class
