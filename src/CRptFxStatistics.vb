' Prints a one-page statistics report for a store over a date range. The constructor asks
' CRptStatistics.GetDataSet for the figures once and keeps the DataSet. Every print then shows the
' same numbers, while the "Created on" date is read when the page is drawn. pDoc_PrintPage reads
' the first row of the first table. It stacks totals, extremes and averages line by line, then
' draws three side-by-side text columns.
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing

Public Class CRptFxStatistics

    ''' <summary>
    ''' Callers print through this document. WithEvents connects its PrintPage event to
    ''' pDoc_PrintPage.
    ''' </summary>
    Public WithEvents pDoc As PrintDocument

    ' printing implementation objects
    Private reportData As DataSet
    ''' <summary>
    ''' Used only in the heading line that gives the date range.
    ''' </summary>
    Private beginDate As DateTime
    Private endDate As DateTime

    ''' <summary>
    ''' The data is gathered before the PrintDocument exists, so a failing query stops construction
    ''' and no document is created.
    ''' </summary>
    Sub New(ByVal lngStoreID As Long, ByVal datBegin As DateTime, ByVal datEnd As DateTime, ByVal objFileListItems As CFileListItems2, ByVal objFileStoreItems As CFileStoreItems2)
        Dim rptStatistics As New CRptStatistics()

        beginDate = datBegin
        endDate = datEnd

        'set the data values
        reportData = rptStatistics.GetDataSet(lngStoreID, datBegin, datEnd, objFileListItems, objFileStoreItems)

        pDoc = New PrintDocument
        ' The margins are in hundredths of an inch; 40 is 0.4 inch.
        pDoc.DefaultPageSettings.Margins.Left = 40
        pDoc.DefaultPageSettings.Margins.Right = 40
        pDoc.DefaultPageSettings.Margins.Top = 50
        pDoc.DefaultPageSettings.Margins.Bottom = 50
    End Sub

    Private Sub pDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pDoc.PrintPage

        Dim sngCurX As Single = e.MarginBounds.Left
        Dim sngCurY As Single = e.MarginBounds.Top
        ' secondLineY tracks the drawing position. sngCurY only supplies its starting value.
        Dim secondLineY As Single = 0

        'set up the column sections
        Dim colWidth As Single = 250

        ' The three columns start at 0, 250 and 500 from the left margin, so together they span
        ' 750 units.
        Dim column1X As Single = 0
        Dim column2X As Single = column1X + colWidth
        Dim column3X As Single = column2X + colWidth

        Dim font1 As New Font("Arial", 24, FontStyle.Bold)
        Dim font3 As New Font("Arial", 10, FontStyle.Underline)
        Dim font4 As New Font("Arial", 10, FontStyle.Regular)
        Dim font5 As Font = New Font("Arial", 9, FontStyle.Regular)

        Dim blackBrush As Brush = Brushes.Black

        Dim strFormat As New StringFormat 'regular
        ' Column text is not wrapped at the 250 width. WriteTextBox also turns on NoClip, so long
        ' lines are not cut off at the column edge.
        Dim strFormatNoWrap As New StringFormat(StringFormatFlags.NoWrap) 'no wrap allows for more text and isn't so spaced out

        'get the first row
        Dim row As DataRow = reportData.Tables(0).Rows(0)

        Dim write As New CRptFxLibrary

        ' the statistics fit on a single page
        e.HasMorePages = False
        secondLineY = sngCurY
        'assumes reportData will always create 1 table with 1 row
        secondLineY += write.WriteText("Grocery List Statistics", font1, blackBrush, strFormat, sngCurX + 150, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Created on " + DateTime.Now.ToShortDateString, font4, blackBrush, strFormat, sngCurX + 20, secondLineY, 500, False, e)
        ' The end date is printed one day earlier than the stored endDate.
        secondLineY += write.WriteText("Includes lists from " & beginDate.ToShortDateString & " to " & endDate.AddDays(-1).ToShortDateString, font4, blackBrush, strFormat, sngCurX + 20, secondLineY, 500, False, e)

        secondLineY += 10

        ' Each WriteText call returns one font4 line height, which moves the next line down.
        secondLineY += write.WriteText("Total Lists: " + CStr(row("TotalLists")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Total Spent: " + String.Format("{0:c}", row("TotalSpent")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Total Items: " + CStr(row("TotalItems")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += 10

        ' The date value is converted to text and read back with Date.Parse, so it must be
        ' parseable in the current culture before it is reformatted as a short date.
        secondLineY += write.WriteText("Most Spent: " + String.Format("{0:c}", row("MostExpensiveListTotal")) + " " + (Date.Parse(CStr(row("MostExpensiveListDate"))).ToShortDateString + " " + CStr(row("MostExpensiveListName"))), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Least Spent: " + String.Format("{0:c}", row("LeastExpensiveListTotal")) + " " + (Date.Parse(CStr(row("LeastExpensiveListDate"))).ToShortDateString + " " + CStr(row("LeastExpensiveListName"))), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Average Spent: " + String.Format("{0:c}", row("AvgSpent")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)

        secondLineY += 10

        secondLineY += write.WriteText("Most Items: " + CStr(row("MostItemsOnList")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += write.WriteText("Least Items: " + CStr(row("LeastItemsOnList")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        ' F2 fixes two decimals; an average of 7.5 prints as "7.50".
        secondLineY += write.WriteText("Average Items: " + String.Format("{0:F2}", row("AvgItemsOnList")), font4, blackBrush, strFormat, sngCurX, secondLineY, 500, False, e)
        secondLineY += 10
        ' Only the third header advances secondLineY, so all three headers share one row.
        write.WriteText("Items Bought Most", font3, blackBrush, strFormat, sngCurX + column1X, secondLineY, colWidth, False, e)
        write.WriteText("Most Expensive Items", font3, blackBrush, strFormat, sngCurX + column2X, secondLineY, colWidth, False, e)
        secondLineY += write.WriteText("Items Most Money Spent On", font3, blackBrush, strFormat, sngCurX + column3X, secondLineY, colWidth, False, e)
        ' Each list gets a fixed 400-unit box. Lines beyond that height run on below it, not
        ' clipped and not continued on another page.
        write.WriteTextBox(CStr(row("ItemsBoughtMost")), font5, blackBrush, strFormatNoWrap, sngCurX + column1X, secondLineY, colWidth, 400, False, e)
        write.WriteTextBox(CStr(row("MostExpensiveItems")), font5, blackBrush, strFormatNoWrap, sngCurX + column2X, secondLineY, colWidth, 400, False, e)
        ' The added height is always the fixed 400, whatever the length of the text drawn.
        secondLineY += write.WriteTextBox(CStr(row("ItemsMostMoneySpentOn")), font5, blackBrush, strFormatNoWrap, sngCurX + column3X, secondLineY, colWidth, 400, False, e)
    End Sub
End Class
