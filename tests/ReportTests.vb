Imports System.Drawing.Printing

''' <summary>
''' Jobs 24, 25 and 28: the list report in preview and on the printer, and the statistics report.
''' </summary>
Public Class ReportTests
    Inherits DataTest

    Private Function PreviewPages(ByVal pDoc As PrintDocument) As Integer
        Dim controller As New PreviewPrintController
        pDoc.PrintController = controller
        pDoc.Print()
        Return controller.GetPreviewPageInfo().Length
    End Function

    Private Function ListOf(ByVal intItems As Integer) As CList
        Dim lngDeptID As Long
        Dim objStore As CStore = NewStore("Corner", lngDeptID)
        Dim objList As CList = NewList(objStore, "Weekly", #3/2/2026#, 0.08)
        For i As Integer = 1 To intItems
            objList.AddItem(objStore.AddItem("Item " & i, 1.25D, lngDeptID, "Each", False), 1.25D, 2)
        Next
        Return objList
    End Function

    ''' <summary>
    ''' Job 24, List > Print Preview: a short list fits one page; a long one runs on, and large print
    ''' needs more pages for the same list.
    ''' </summary>
    <Fact>
    Public Sub PrintPreview_PagesFollowListLengthAndLargePrint()
        Dim objList As CList = ListOf(140)
        OnUi(Sub()
                 Dim intNormal As Integer = PreviewPages(New CRptFxGroceryList(objList, False).pDoc)
                 Dim intLarge As Integer = PreviewPages(New CRptFxGroceryList(objList, True).pDoc)
                 Assert.True(intNormal > 1)
                 Assert.True(intLarge > intNormal)
             End Sub)
        Dim objShort As CList = ListOf(3)
        OnUi(Sub() Assert.Equal(1, PreviewPages(New CRptFxGroceryList(objShort, False).pDoc)))
        ' A list with no items still previews, its header and totals on one page.
        Dim objEmpty As CList = ListOf(0)
        OnUi(Sub() Assert.Equal(1, PreviewPages(New CRptFxGroceryList(objEmpty, False).pDoc)))
    End Sub

    ''' <summary>
    ''' Job 25, List > Print: the report printed on the default printer, the CUPS PDF queue, lands
    ''' as a PDF file that carries the list's text.
    ''' </summary>
    <Fact>
    Public Sub Print_WritesThePdfOfTheList()
        Dim objList As CList = ListOf(3)
        Dim pdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim started As Date = Now.AddSeconds(-1)
        OnUi(Sub()
                 Dim objReport As New CRptFxGroceryList(objList, False)
                 objReport.pDoc.Print()
             End Sub)
        Dim printed As String = Nothing
        For i As Integer = 1 To 120
            If Directory.Exists(pdfFolder) Then
                printed = Directory.GetFiles(pdfFolder, "*.pdf").FirstOrDefault(Function(f) File.GetLastWriteTime(f) >= started AndAlso File.ReadAllText(f).TrimEnd().EndsWith("%%EOF"))
                If printed IsNot Nothing Then Exit For
            End If
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(printed)
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(printed), 0, 4))
        Dim pdftotext As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & printed & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim printedText As String = pdftotext.StandardOutput.ReadToEnd()
        Assert.Contains("Name: Weekly", printedText)
        Assert.Contains("Item 1", printedText)
        Assert.Contains(objList.decTotal.ToString("c"), printedText)
    End Sub

    ''' <summary>
    ''' Job 28, Report > Statistics: the range ends after its last day, as miStatistics sets it;
    ''' lists in it are counted and their items merged, a repeated item at its quantity-weighted
    ''' price; the report renders on one page.
    ''' </summary>
    <Fact>
    Public Sub Statistics_CountsListsInRangeAndMergesItems()
        Dim lngDeptID As Long
        Dim objStore As CStore = NewStore("Corner", lngDeptID)
        Dim lngMilkID As Long = objStore.AddItem("Milk", 3D, lngDeptID, "Gallon", False)
        Dim lngBreadID As Long = objStore.AddItem("Bread", 2D, lngDeptID, "Loaf", False)
        Dim objFirst As CList = NewList(objStore, "First", #1/10/2026#, 0)
        objFirst.AddItem(lngMilkID, 3D, 2)
        objFirst.AddItem(lngBreadID, 2D, 1)
        Dim objLast As CList = NewList(objStore, "Last", #1/20/2026#, 0)
        objLast.AddItem(lngMilkID, 6D, 1)
        NewList(objStore, "Later", #2/5/2026#, 0).AddItem(lngBreadID, 2D, 9)

        Dim datEnd As Date = DateAdd(DateInterval.Day, 1, #1/20/2026#)
        OnUi(Sub()
                 Dim row As DataRow = New CRptStatistics().GetDataSet(objStore.lngID, #1/1/2026#, datEnd, objFileListItems, objFileStoreItems).Tables(0).Rows(0)
                 Assert.Equal(2, row("TotalLists"))
                 Assert.Equal(14D, row("TotalSpent"))
                 Assert.Equal(4, row("TotalItems"))
                 Assert.Equal("First", row("MostExpensiveListName"))
                 Assert.Equal("Last", row("LeastExpensiveListName"))
                 Assert.StartsWith("3  Milk" & vbCrLf & "1  Bread", CStr(row("ItemsBoughtMost")))
                 Assert.StartsWith((4D).ToString("C") & "  Milk", CStr(row("MostExpensiveItems")))
                 Assert.Empty(Application.OpenForms.OfType(Of FrmReportProgress))

                 Assert.Equal(1, PreviewPages(New CRptFxStatistics(objStore.lngID, #1/1/2026#, datEnd, objFileListItems, objFileStoreItems).pDoc))
             End Sub)
    End Sub

End Class
