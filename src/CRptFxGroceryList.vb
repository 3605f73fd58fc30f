' Prints a grocery list as a paged report, listing its items sorted by department and then by
' name. The constructor sorts the items and sets the page margins. After that, PrintDocument
' raises PrintPage once for each page. Each call draws the header (first page only), then as many
' item rows as fit, then the totals footer once every item is out and the footer fits. The fields
' currentItem, lastDepartmentName and the display flags carry progress from one PrintPage call to
' the next. Init puts them back to their starting values after the last page, so the same object
' can print again.
Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing

Public Class CRptFxGroceryList

    ''' <summary>
    ''' Callers print through this document. WithEvents lets pDoc_PrintPage below handle each page
    ''' it requests.
    ''' </summary>
    Public WithEvents pDoc As PrintDocument

    ' printing implementation objects
    Private listToPrint As CList
    ''' <summary>
    ''' Items in department-then-name order, so each department's items are contiguous and its
    ''' heading prints once.
    ''' </summary>
    Private items As CItemCollection
    ''' <summary>
    ''' Index of the next item to print. It persists between PrintPage calls, so a new page resumes
    ''' where the last one stopped.
    ''' </summary>
    Private currentItem As Integer
    ''' <summary>
    ''' A department heading is printed whenever an item's department differs from this. Because the
    ''' value persists across pages, a department that continues onto a new page gets no repeated
    ''' heading.
    ''' </summary>
    Private lastDepartmentName As String = String.Empty
    Private displayReportHeader As Boolean = True
    Private displayDetails As Boolean = True
    Private displayReportFooter As Boolean = True
    ''' <summary>
    ''' Stays True when the detail loop exits at the bottom margin, and that keeps the footer off
    ''' that page.
    ''' </summary>
    Private displayingDetails As Boolean = False
    Private blnLargeText As Boolean = False

    ''' <summary>
    ''' v_blnLargeText selects the wider column layout and larger body fonts used in pDoc_PrintPage.
    ''' </summary>
    Sub New(ByVal groceryList As CList, ByVal v_blnLargeText As Boolean)
        pDoc = New PrintDocument
        Me.listToPrint = groceryList

        ' sort the items by department, since the department headings
        ' work on the principle that the list is sorted by department
        Me.items = groceryList.objGetAllItems
        Me.items.SortByDeptThenName()

        ' initalize to first item
        Me.currentItem = 0
        ' PrintDocument margins are in hundredths of an inch, so 40 is 0.4 inch.
        pDoc.DefaultPageSettings.Margins.Left = 40
        pDoc.DefaultPageSettings.Margins.Right = 40
        pDoc.DefaultPageSettings.Margins.Top = 50
        pDoc.DefaultPageSettings.Margins.Bottom = 50

        blnLargeText = v_blnLargeText

    End Sub

    ''' <summary>
    ''' Restores every progress field to its constructor value. Without this, a second print of the
    ''' same object would start past the last item and omit the header.
    ''' </summary>
    Private Sub Init()
        ' initalize data
        Me.currentItem = 0
        Me.lastDepartmentName = String.Empty

        ' new report
        Me.displayReportHeader = True
        Me.displayDetails = True
        Me.displayReportFooter = True

        Me.displayingDetails = False
    End Sub

    ''' <summary>
    ''' Runs once for each page. Every vertical step adds the height that WriteText returns for a
    ''' line, or a fixed gap, to sngCurY.
    ''' </summary>
    Private Sub pDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pDoc.PrintPage

        Dim sngCurY As Single = 0
        Dim sngExtraSpace As Single = 0
        Dim sngCurX As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top

        ' standard margins
        ' Column positions are offsets from the left margin. Each width is the gap to the next
        ' column. For example, standard item width is 200 - 16 = 184, qty 26, unit 84 and price
        ' 350 - 310 = 40. Large text gives 284, 40, 130 and 60.
        Dim itemColumnX As Integer = 16 ' left margin of columns
        Dim qtyColumnX As Integer = 200
        Dim unitColumnX As Integer = 226
        Dim priceColumnX As Integer = 310
        Dim reportWidth As Integer = 350

        ' The large layout is 530 wide instead of 350. That is too wide to leave room for the fold
        ' line.
        If blnLargeText Then
            qtyColumnX = 300
            unitColumnX = 340
            priceColumnX = 470
            reportWidth = 530
        End If

        Dim itemColumnWidth As Integer = qtyColumnX - itemColumnX
        Dim qtyColumnWidth As Integer = unitColumnX - qtyColumnX
        Dim unitColumnWidth As Integer = priceColumnX - unitColumnX
        Dim priceColumnWidth As Integer = reportWidth - priceColumnX

        Dim strFormat As New StringFormat
        Dim strFormatRight As New StringFormat
        strFormatRight.Alignment = StringAlignment.Far

        ' Used for the sideways "Fold Here" label beside the dashed line.
        Dim strFormatVertical As New StringFormat(StringFormatFlags.DirectionVertical)
        Dim font1 As Font
        ' by default
        font1 = New Font("Arial", 24, FontStyle.Bold)
        Dim font2 As Font
        font2 = New Font("Arial", 20, FontStyle.Bold)
        Dim font3 As Font
        font3 = New Font("Arial", 10, FontStyle.Regular)
        Dim font4 As Font
        font4 = New Font("Arial", 8, FontStyle.Bold Or FontStyle.Underline)
        Dim font5 As Font
        font5 = New Font("Arial", 8, FontStyle.Bold)
        Dim font6 As Font
        font6 = New Font("Arial", 7, FontStyle.Regular)


        Dim blackBrush As Brush = Brushes.Black
        Dim redBrush As Brush = Brushes.Red


        Dim write As New CRptFxLibrary


        ' Only the column header, department and item fonts grow; the title and demo fonts keep
        ' their sizes.
        If blnLargeText Then
            font4 = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Underline)
            font5 = New Font("Arial", 12, FontStyle.Bold)
            font6 = New Font("Arial", 10, FontStyle.Regular)
        End If

        ' There is always at least one more page to print
        e.HasMorePages = True
        ' Every page starts drawing at the top margin.
        sngCurY = topMargin


        ' print the demo header if this is a demo version
        If displayReportHeader Then
            ' g_blnIsDemo adds a text block above the title here and two extra lines in the
            ' footer.
            If g_blnIsDemo Then
                ' write a marquee header
                sngCurY += write.WriteText("Demo Version", font2, redBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                sngCurY += 10

                sngCurY += write.WriteText("Thank you for trying Grocery List Organizer", font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                sngCurY += write.WriteText("The demo has the following restrictions:", font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                sngCurY += 10

                ' The bullet sits 10 right of the margin and 5 below the line top. The text is
                ' indented 15 so the bullet stays to its left.
                write.WriteBullet(sngCurX + 10, sngCurY + 5, e)
                sngCurY += write.WriteText("No more than 50 items may be added to a", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                sngCurY += write.WriteText("shopping list", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                sngCurY += 10

                write.WriteBullet(sngCurX + 10, sngCurY + 5, e)
                sngCurY += write.WriteText("Printed grocery lists contain this message", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                sngCurY += 10

                write.WriteBullet(sngCurX + 10, sngCurY + 5, e)
                sngCurY += write.WriteText("A dialog box is displayed on startup that", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                sngCurY += write.WriteText("cannot be closed for 20 seconds", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                sngCurY += 10


                sngCurY += write.WriteText("To order your registration number and", font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                sngCurY += write.WriteText("upgrade to the full version please go", font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                sngCurY += write.WriteText("to www.shoppinglistsoft.example or call 555-0147", font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)

                sngCurY += 15


            End If
            ' title and date
            sngCurY += write.WriteText("Grocery List", font1, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
            ' The list name and date are printed on the first page only, as part of the header.
            sngCurY += write.WriteText("Name: " + listToPrint.strName, font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
            sngCurY += write.WriteText("Date: " + listToPrint.datDate.ToLongDateString, font3, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
            sngCurY += 10

            ' column headers
            write.WriteText("Item", font4, blackBrush, strFormat, sngCurX + itemColumnX, sngCurY, itemColumnWidth, False, e)
            ' Only the last header call adds its height, so all four headers share one row.
            write.WriteText("Qty", font4, blackBrush, strFormat, sngCurX + qtyColumnX, sngCurY, qtyColumnWidth, False, e)
            write.WriteText("Unit", font4, blackBrush, strFormat, sngCurX + unitColumnX, sngCurY, unitColumnWidth, False, e)
            sngCurY += write.WriteText("Price", font4, blackBrush, strFormat, sngCurX + priceColumnX, sngCurY, priceColumnWidth, False, e)

            ' print the fold here line and center text if this is not the large-text version
            If Not blnLargeText Then
                ' The dashed line runs 10 units right of the report, from 30 below the top margin
                ' to 30 above the bottom margin. Its label is centered on the page height.
                Dim penBlack As New Pen(Color.Black)
                penBlack.DashStyle = Drawing2D.DashStyle.Dash
                e.Graphics.DrawLine(penBlack, sngCurX + reportWidth + 10, topMargin + 30, sngCurX + reportWidth + 10, e.MarginBounds.Bottom - 30)
                e.Graphics.DrawString("Fold Here", font3, blackBrush, sngCurX + reportWidth + 10, CInt(e.PageBounds.Height / 2), strFormatVertical)
            End If
            ' The report header goes on the first page only; Init sets this back for a new run.
            displayReportHeader = False
        End If

        ' begin printing the body of the report; a list with no items goes straight to the footer
        If Me.displayDetails AndAlso Me.items.Count > 0 Then
            ' loop until we reach the bottom margin
            displayingDetails = True
            ' Each pass prints at most one department heading and one item row, then advances
            ' currentItem.
            Do While displayingDetails
                ' get the item to print
                Dim listItem As CItem = items.Item(Me.currentItem)
                If listItem.strDeptName <> lastDepartmentName Then
                    ' check for bottom margin, before printing the department name
                    If sngCurY + font5.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then
                        Exit Do
                    End If

                    lastDepartmentName = listItem.strDeptName
                    sngCurY += write.WriteText(listItem.strDeptName, font5, blackBrush, strFormat, sngCurX, sngCurY, reportWidth, False, e)
                End If

                ' If the heading fitted but the row does not, the heading stays at the foot of
                ' this page and its first item moves to the next page without a repeated heading.
                If sngCurY + font6.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then
                    Exit Do
                End If
                ' The item cells do not advance sngCurY; the price cell's height moves to the next
                ' row.
                write.WriteText(listItem.strName, font6, blackBrush, strFormat, sngCurX + itemColumnX, sngCurY, itemColumnWidth, False, e)
                ' Quantity and price use far alignment, so they are right-aligned inside their
                ' columns.
                write.WriteText(listItem.dblQuantity.ToString, font6, blackBrush, strFormatRight, sngCurX + qtyColumnX, sngCurY, qtyColumnWidth, False, e)
                write.WriteText(listItem.strPackageType, font6, blackBrush, strFormat, sngCurX + unitColumnX, sngCurY, unitColumnWidth, False, e)
                ' The "c" format uses the current culture's currency symbol and decimals.
                sngCurY += write.WriteText(listItem.decExtendedPrice.ToString("c"), font6, blackBrush, strFormatRight, sngCurX + priceColumnX, sngCurY, priceColumnWidth, False, e)


                ' increment to the next record
                Me.currentItem += 1

                ' check to see if we reached the end of our data
                If Me.currentItem > Me.items.Count - 1 Then
                    ' no more data
                    Me.displayingDetails = False
                    ' Clearing displayDetails keeps later pages from re-entering the detail block,
                    ' so they print only the footer.
                    Me.displayDetails = False
                End If
            Loop
        End If

        ' print the footer if indicated
        If Me.displayReportFooter And displayingDetails = False Then
            ' calculate the height of the footer
            ' and find out if it fits on the page
            sngExtraSpace += 6
            ' Estimates the footer height from the same steps the Else branch draws: 6 + 8 + one
            ' font5 row + 10 + three font5 rows, plus the demo lines, plus a 30 margin. With a
            ' font5 height h, that is 54 + 4h without the demo lines.
            sngExtraSpace += 8
            sngExtraSpace += font5.GetHeight(e.Graphics)
            sngExtraSpace += 10
            sngExtraSpace += font5.GetHeight(e.Graphics)
            sngExtraSpace += font5.GetHeight(e.Graphics)
            sngExtraSpace += font5.GetHeight(e.Graphics)

            If g_blnIsDemo Then
                sngExtraSpace += 10
                sngExtraSpace += font3.GetHeight(e.Graphics)
                sngExtraSpace += font3.GetHeight(e.Graphics)
            End If
            sngExtraSpace += 30

            ' When the footer does not fit, nothing of it is drawn. The next page skips the header
            ' and details and draws only the footer.
            If sngExtraSpace + sngCurY > e.MarginBounds.Bottom Then
                ' time to start a new page
                e.HasMorePages = True
            Else
                sngCurY += 6

                'draw a line
                e.Graphics.DrawLine(New Pen(Color.Black, 2), sngCurX, sngCurY, sngCurX + reportWidth, sngCurY)
                sngCurY += 8
                ' The count goes in a 40-wide box just right of the 59-wide "Items:" label. The
                ' label's call advances sngCurY for both.
                write.WriteText(listToPrint.lngItemCount.ToString, font6, blackBrush, strFormat, sngCurX + 59, sngCurY, 40, False, e)
                sngCurY += write.WriteText("Items:", font5, blackBrush, strFormat, sngCurX, sngCurY, 59, False, e)
                sngCurY += 10
                ' Each amount is drawn first, then its label advances the row, so amount and label
                ' share a line. Amounts sit right-aligned in the price column.
                write.WriteText(listToPrint.decSubTotal.ToString("c"), font6, blackBrush, strFormatRight, sngCurX + priceColumnX, sngCurY, priceColumnWidth, False, e)
                sngCurY += write.WriteText("Subtotal:", font5, blackBrush, strFormat, sngCurX, sngCurY, 100, False, e)
                write.WriteText(listToPrint.decTax.ToString("c"), font6, blackBrush, strFormatRight, sngCurX + priceColumnX, sngCurY, priceColumnWidth, False, e)
                sngCurY += write.WriteText("Tax:", font5, blackBrush, strFormat, sngCurX, sngCurY, 100, False, e)
                write.WriteText(listToPrint.decTotal.ToString("c"), font6, blackBrush, strFormatRight, sngCurX + priceColumnX, sngCurY, priceColumnWidth, False, e)
                sngCurY += write.WriteText("Total:", font5, blackBrush, strFormat, sngCurX, sngCurY, 100, False, e)


                If g_blnIsDemo Then
                    sngCurY += 10
                    sngCurY += write.WriteText("If you find this program useful,", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)

                    sngCurY += write.WriteText("please buy the full version!", font3, blackBrush, strFormat, sngCurX + 15, sngCurY, reportWidth, False, e)
                End If

                ' Ends the print job. This is the only place HasMorePages becomes False.
                e.HasMorePages = False

                ' re-init object variables - this is so that the page renders correctly
                ' when the user clicks the "print setup" button
                Init()
            End If

        End If


    End Sub

End Class
