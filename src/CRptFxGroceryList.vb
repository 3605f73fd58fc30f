Imports System.Drawing.Printing
Imports System.Drawing.Font
Imports System.Drawing

''' <summary>
''' Prints one grocery list across as many pages as needed. The state fields below persist between
''' PrintPage calls, so each page resumes where the last one stopped.
''' </summary>
Public Class CRptFxGroceryList

    Public WithEvents pDoc As PrintDocument

    ' printing implementation objects
    Private listToPrint As CList
    Private items As CItemCollection
    ''' <summary>
    ''' Index into items of the next row to print. It carries over from one page to the next.
    ''' </summary>
    Private currentItem As Integer
    ''' <summary>
    ''' Department of the last printed row. A heading is written only when this changes, which
    ''' relies on items being sorted by department.
    ''' </summary>
    Private lastDepartmentName As String = String.Empty
    Private displayReportHeader As Boolean = True
    Private displayDetails As Boolean = True
    Private displayReportFooter As Boolean = True
    ''' <summary>
    ''' Stays True when the detail loop stops at the bottom margin. It becomes False only after the
    ''' last item, and only then may the footer be drawn.
    ''' </summary>
    Private displayingDetails As Boolean = False
    Private blnLargeText As Boolean = False

    Sub New(ByVal groceryList As CList, ByVal v_blnLargeText As Boolean)
        pDoc = New PrintDocument
        Me.listToPrint = groceryList

        ' sort the items by department, since the department headings
        ' work on the principle that the list is sorted by department
        Me.items = groceryList.objGetAllItems
        Me.items.SortByDeptThenName()

        ' initalize to first item
        Me.currentItem = 0
        ' Margins are in hundredths of an inch, so 40 is 0.4 inch and 50 is 0.5 inch.
        pDoc.DefaultPageSettings.Margins.Left = 40
        pDoc.DefaultPageSettings.Margins.Right = 40
        pDoc.DefaultPageSettings.Margins.Top = 50
        pDoc.DefaultPageSettings.Margins.Bottom = 50

        blnLargeText = v_blnLargeText

    End Sub

    ''' <summary>
    ''' Puts every paging field back to its first-page value, so the same PrintDocument can render
    ''' the whole report again from the start.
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

    Private Sub pDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pDoc.PrintPage

        Dim lngCurY As Single = 0
        Dim lngExtraSpace As Single = 0
        Dim lngCurX As Single = e.MarginBounds.Left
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


        If blnLargeText Then
            font4 = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Underline)
            font5 = New Font("Arial", 12, FontStyle.Bold)
            font6 = New Font("Arial", 10, FontStyle.Regular)
        End If

        ' There is always at least one more page to print
        e.HasMorePages = True
        lngCurY = topMargin


        ' print the demo header if this is a demo version
        If displayReportHeader Then
            If g_blnIsDemo Then
                ' write a marquee header
                lngCurY += write.WriteText("Demo Version", font2, redBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                lngCurY += 10

                lngCurY += write.WriteText("Thank you for trying Grocery List Organizer", font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                lngCurY += write.WriteText("The demo has the following restrictions:", font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                lngCurY += 10

                write.WriteBullet(lngCurX + 10, lngCurY + 5, e)
                lngCurY += write.WriteText("No more than 50 items may be added to a", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                lngCurY += write.WriteText("shopping list", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                lngCurY += 10

                write.WriteBullet(lngCurX + 10, lngCurY + 5, e)
                lngCurY += write.WriteText("Printed grocery lists contain this message", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                lngCurY += 10

                write.WriteBullet(lngCurX + 10, lngCurY + 5, e)
                lngCurY += write.WriteText("A dialog box is displayed on startup that", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                lngCurY += write.WriteText("cannot be closed for 20 seconds", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                lngCurY += 10


                lngCurY += write.WriteText("To order your registration number and", font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                lngCurY += write.WriteText("upgrade to the full version please go", font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                lngCurY += write.WriteText("to www.shoppinglistsoft.example or call 555-0147", font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)

                lngCurY += 15


            End If
            ' title and date
            lngCurY += write.WriteText("Grocery List", font1, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
            lngCurY += write.WriteText("Name: " + listToPrint.strName, font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
            lngCurY += write.WriteText("Date: " + listToPrint.datDate.ToLongDateString, font3, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
            lngCurY += 10

            ' column headers
            write.WriteText("Item", font4, blackBrush, strFormat, lngCurX + itemColumnX, lngCurY, itemColumnWidth, False, e)
            write.WriteText("Qty", font4, blackBrush, strFormat, lngCurX + qtyColumnX, lngCurY, qtyColumnWidth, False, e)
            write.WriteText("Unit", font4, blackBrush, strFormat, lngCurX + unitColumnX, lngCurY, unitColumnWidth, False, e)
            lngCurY += write.WriteText("Price", font4, blackBrush, strFormat, lngCurX + priceColumnX, lngCurY, priceColumnWidth, False, e)

            ' print the fold here line and center text if this is not the large-text version
            If Not blnLargeText Then
                Dim penBlack As New Pen(Color.Black)
                penBlack.DashStyle = Drawing2D.DashStyle.Dash
                ' The dashed fold line sits 10 units right of the report column, so it clears the
                ' price column at any reportWidth.
                e.Graphics.DrawLine(penBlack, lngCurX + reportWidth + 10, topMargin + 30, lngCurX + reportWidth + 10, e.MarginBounds.Bottom - 30)
                ' The vertical caption is placed at half the physical page height, not the margin
                ' bounds.
                e.Graphics.DrawString("Fold Here", font3, blackBrush, lngCurX + reportWidth + 10, CInt(e.PageBounds.Height / 2), strFormatVertical)
            End If
            ' The report header goes on the first page only; Init sets this back for a new run.
            displayReportHeader = False
        End If

        ' begin printing the body of the report; a list with no items goes straight to the footer
        If Me.displayDetails AndAlso Me.items.Count > 0 Then
            ' loop until we reach the bottom margin
            displayingDetails = True
            Do While displayingDetails
                ' get the item to print
                Dim listItem As CItem = items.Item(Me.currentItem)
                If listItem.strDeptName <> lastDepartmentName Then
                    ' check for bottom margin, before printing the department name
                    If lngCurY + font5.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then
                        Exit Do
                    End If

                    ' This is updated before the row fit check below. If the row then does not
                    ' fit, the next page starts that department's rows without repeating the
                    ' heading.
                    lastDepartmentName = listItem.strDeptName
                    lngCurY += write.WriteText(listItem.strDeptName, font5, blackBrush, strFormat, lngCurX, lngCurY, reportWidth, False, e)
                End If

                If lngCurY + font6.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then
                    Exit Do
                End If
                ' Only the price call's height advances Y, so all four cells share one baseline.
                write.WriteText(listItem.strName, font6, blackBrush, strFormat, lngCurX + itemColumnX, lngCurY, itemColumnWidth, False, e)
                write.WriteText(listItem.dblQuantity.ToString, font6, blackBrush, strFormatRight, lngCurX + qtyColumnX, lngCurY, qtyColumnWidth, False, e)
                write.WriteText(listItem.strPackageType, font6, blackBrush, strFormat, lngCurX + unitColumnX, lngCurY, unitColumnWidth, False, e)
                lngCurY += write.WriteText(listItem.decExtendedPrice.ToString("c"), font6, blackBrush, strFormatRight, lngCurX + priceColumnX, lngCurY, priceColumnWidth, False, e)


                ' increment to the next record
                Me.currentItem += 1

                ' check to see if we reached the end of our data
                If Me.currentItem > Me.items.Count - 1 Then
                    ' no more data
                    Me.displayingDetails = False
                    Me.displayDetails = False
                End If
            Loop
        End If

        ' print the footer if indicated
        If Me.displayReportFooter And displayingDetails = False Then
            ' calculate the height of the footer
            ' and find out if it fits on the page
            lngExtraSpace += 6
            lngExtraSpace += 8
            lngExtraSpace += font5.GetHeight(e.Graphics)
            lngExtraSpace += 10
            lngExtraSpace += font5.GetHeight(e.Graphics)
            lngExtraSpace += font5.GetHeight(e.Graphics)
            lngExtraSpace += font5.GetHeight(e.Graphics)

            If g_blnIsDemo Then
                lngExtraSpace += 10
                lngExtraSpace += font3.GetHeight(e.Graphics)
                lngExtraSpace += font3.GetHeight(e.Graphics)
            End If
            lngExtraSpace += 30

            If lngExtraSpace + lngCurY > e.MarginBounds.Bottom Then
                ' time to start a new page
                e.HasMorePages = True
            Else
                lngCurY += 6

                'draw a line
                e.Graphics.DrawLine(New Pen(Color.Black, 2), lngCurX, lngCurY, lngCurX + reportWidth, lngCurY)
                lngCurY += 8
                ' The count sits in a 40-wide box starting right after the 59-wide Items: label
                ' box.
                write.WriteText(listToPrint.lngItemCount.ToString, font6, blackBrush, strFormat, lngCurX + 59, lngCurY, 40, False, e)
                lngCurY += write.WriteText("Items:", font5, blackBrush, strFormat, lngCurX, lngCurY, 59, False, e)
                lngCurY += 10
                write.WriteText(listToPrint.decSubTotal.ToString("c"), font6, blackBrush, strFormatRight, lngCurX + priceColumnX, lngCurY, priceColumnWidth, False, e)
                lngCurY += write.WriteText("Subtotal:", font5, blackBrush, strFormat, lngCurX, lngCurY, 100, False, e)
                write.WriteText(listToPrint.decTax.ToString("c"), font6, blackBrush, strFormatRight, lngCurX + priceColumnX, lngCurY, priceColumnWidth, False, e)
                lngCurY += write.WriteText("Tax:", font5, blackBrush, strFormat, lngCurX, lngCurY, 100, False, e)
                write.WriteText(listToPrint.decTotal.ToString("c"), font6, blackBrush, strFormatRight, lngCurX + priceColumnX, lngCurY, priceColumnWidth, False, e)
                lngCurY += write.WriteText("Total:", font5, blackBrush, strFormat, lngCurX, lngCurY, 100, False, e)


                If g_blnIsDemo Then
                    lngCurY += 10
                    lngCurY += write.WriteText("If you find this program useful,", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)

                    lngCurY += write.WriteText("please buy the full version!", font3, blackBrush, strFormat, lngCurX + 15, lngCurY, reportWidth, False, e)
                End If

                e.HasMorePages = False

                ' re-init object variables - this is so that the page renders correctly
                ' when the user clicks the "print setup" button
                Init()
            End If

        End If


    End Sub

End Class
