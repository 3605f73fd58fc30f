Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text

''' <summary>
''' Keeps one FileStream open across calls, so Open must run before any other member and Close
''' releases it. Each line is ListItemID,ListID,ItemID,Price,Quantity.
''' </summary>
Public Class CFileListItems2
    ''' <summary>
    ''' The path is fixed per instance from the program's start folder. The Data folder is never
    ''' created here.
    ''' </summary>
    Dim c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Const c_strFileName As String = "ListItems.txt"
    Const c_strDelimiter As String = ","
    Private fs As FileStream
    ''' -----------------------------------------------------------------------------
    ''' <summary>Opens the file stream on the list items file.</summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Open()
        ' FileMode.Open requires the file to exist, so this throws if it is missing. The stream
        ' stays open until Close, and every method shares it.
        fs = File.Open(c_strDataDirectory & c_strFileName, FileMode.Open)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>Closes the file stream.</summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Close()
        fs.Close()
    End Sub

    ''' <summary>
    ''' The new ID is one more than the highest ID in the file, and 1 when the file is empty. For
    ''' example, IDs 3, 7 and 5 give 8. If the highest record was deleted, its ID is handed out
    ''' again.
    ''' </summary>
    Public Function Add(ByVal lngListID As Long, ByVal lngItemID As Long, ByVal decPrice As Decimal, ByVal dblQuantity As Double) As Long
        Dim strLine As String
        Dim lngCurrentID As Long = 0
        Dim lngHighestID As Long = 0
        Dim lngID As Long

        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create the StreamReader
        Dim srReader As New StreamReader(fs)
        'Read through to find the highest ListItemID
        While srReader.Peek <> -1
            'Read one line
            strLine = srReader.ReadLine

            'Identify the listItemID and set lngCurrentID
            lngCurrentID = CType(strFieldValue(strLine, 1), Long)
            'Compare against lngHighestID and set that variable if necessary
            If lngCurrentID > lngHighestID Then
                lngHighestID = lngCurrentID
            End If
        End While

        'Set the value to be used any subsequent ID
        lngID = lngHighestID + 1

        'Seek to the end of the file
        fs.Seek(0, SeekOrigin.End)

        ' The writer is left open because closing it would also close the shared stream. Flush
        ' pushes the buffered text into the stream before the next method seeks.
        Dim swAppendData As New StreamWriter(fs)
        ' Field order must match the positions read back in GetItem and GetListItems. Price and
        ' quantity are written in the invariant culture, so a decimal comma never splits a field.
        swAppendData.WriteLine(lngID & "," & lngListID & "," & lngItemID & "," & decPrice.ToString(CultureInfo.InvariantCulture) & "," & dblQuantity.ToString(CultureInfo.InvariantCulture))
        swAppendData.Flush()

        'Set the return value equal to the ID of the new entry
        Add = lngID
    End Function

    ''' <summary>
    ''' Replaces the record by deleting it and appending a new line. The ID is kept, but the record
    ''' moves to the end of the file.
    ''' </summary>
    Public Sub Update(ByVal lngListItemID As Long, ByVal lngListID As Long, ByVal lngItemID As Long, ByVal decNewPrice As Decimal, ByVal dblNewQuantity As Double)
        'Delete the existing record
        Delete(lngListItemID)

        'Update the existing record
        'Seek to the end of the file
        fs.Seek(0, SeekOrigin.End)

        Dim swAppendData As New StreamWriter(fs)
        swAppendData.WriteLine(lngListItemID & "," & lngListID & "," & lngItemID & "," & decNewPrice.ToString(CultureInfo.InvariantCulture) & "," & dblNewQuantity.ToString(CultureInfo.InvariantCulture))
        swAppendData.Flush()
    End Sub
    ''' <summary>
    ''' Keeps the stored ListID and ItemID, so only price and quantity change. GetItem must run
    ''' before Delete because Delete removes the line it reads.
    ''' </summary>
    Public Sub Update(ByVal lngListItemID As Long, ByVal decNewPrice As Decimal, ByVal dblNewQuantity As Double)
        Dim lngItemID As Long
        Dim decPrice As Decimal
        Dim dblQuantity As Double
        Dim lngListID As Long

        'Get the original values for ListID and ItemID
        GetItem(lngListItemID, lngListID, lngItemID, decPrice, dblQuantity)

        'Delete the existing record
        Delete(lngListItemID)

        'Update the existing record
        'Seek to the end of the file
        fs.Seek(0, SeekOrigin.End)

        Dim swAppendData As New StreamWriter(fs)
        swAppendData.WriteLine(lngListItemID & "," & lngListID & "," & lngItemID & "," & decNewPrice.ToString(CultureInfo.InvariantCulture) & "," & dblNewQuantity.ToString(CultureInfo.InvariantCulture))
        swAppendData.Flush()
    End Sub

    ''' <summary>
    ''' Rewrites the whole file without every line whose first field equals the ID. When nothing
    ''' matches, the same lines are written back.
    ''' </summary>
    Public Sub Delete(ByVal lngListItemID As Long)
        Dim strData As String = String.Empty
        Dim strLine As String = String.Empty
        Dim sbNewData As New StringBuilder

        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create a StreamReader
        Dim sr As New StreamReader(fs)

        'Go through the file, looking for the desired entry
        While sr.Peek <> -1
            strData = sr.ReadLine 'Store this line in case it doesn't have the desired ID

            'If the ListItemID is different from the line we are trying to remove
            If CType(strFieldValue(strData, 1), Long) <> lngListItemID Then
                ' AppendLine ends each kept record with a newline, so records stay one per line.
                sbNewData.AppendLine(strData) 'Add this line to the string
            End If
        End While

        'Clear the existing file
        fs.SetLength(0)
        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create a new StreamWriter and write the new data
        Dim wr As New StreamWriter(fs)
        ' The stream was cut to zero length first, so shorter new text leaves none of the old
        ' bytes behind.
        wr.Write(sbNewData.ToString)
        wr.Flush()
    End Sub

    ''' <summary>
    ''' The first matching line wins. If no line matches, the ByRef arguments keep whatever the
    ''' caller passed in.
    ''' </summary>
    Public Sub GetItem(ByVal lngListItemID As Long, ByRef lngListID As Long, ByRef lngItemID As Long, ByRef decPrice As Decimal, ByRef dblQuantity As Double)
        Dim lngCurrentID As Long
        Dim strLine As String

        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create the new StreamReader
        Dim srReader As New StreamReader(fs)

        'start looking for ListItemID
        While srReader.Peek <> -1
            'Read one line
            strLine = srReader.ReadLine

            'Identify the listItemID and compare against lngListItemID.
            lngCurrentID = CType(strFieldValue(strLine, 1), Long)
            If lngCurrentID = lngListItemID Then
                'Set the out parameters
                lngListID = CType(strFieldValue(strLine, 2), Long)
                lngItemID = CType(strFieldValue(strLine, 3), Long)
                decPrice = Decimal.Parse(strFieldValue(strLine, 4), CultureInfo.InvariantCulture)
                dblQuantity = Double.Parse(strFieldValue(strLine, 5), CultureInfo.InvariantCulture)
                Exit Sub 'Time to bust out. We're done here
            End If
            'otherwise, keep going
        End While
    End Sub

    ''' <summary>
    ''' Returns matching ListItemIDs in ascending order, or Nothing rather than an empty array when
    ''' no line matches.
    ''' </summary>
    Function a_GetListItemIDs(ByVal lngListID As Long) As Long()
        Dim lngListItemIDs() As Long = Nothing
        Dim intCount As Integer = 0
        Dim strLine As String
        Dim lngListItemID As Long
        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create the new StreamReader
        Dim srReader As New StreamReader(fs)

        'Find every listItemID that has a matching lngListID
        While srReader.Peek <> -1
            'Read one line
            strLine = srReader.ReadLine

            'Identify the ListID and check to see if it matches
            If CType(strFieldValue(strLine, 2), Long) = lngListID Then
                lngListItemID = CType(strFieldValue(strLine, 1), Long)
                ' The array grows by one element per match, copying the existing entries each
                ' time.
                ReDim Preserve lngListItemIDs(intCount)
                lngListItemIDs(intCount) = lngListItemID
                intCount = intCount + 1
            End If
        End While

        If Not lngListItemIDs Is Nothing Then
            Array.Sort(lngListItemIDs)
        End If
        Return lngListItemIDs
    End Function

    ''' <summary>
    ''' Items come back in file order, unsorted. The collection is empty when no line matches.
    ''' </summary>
    Function GetListItems(ByVal lngListID As Long) As CItemCollection
        Dim icItems As New CItemCollection
        Dim iitem As CItem

        Dim strLine As String

        'Seek to the beginning of the file
        fs.Seek(0, SeekOrigin.Begin)

        'Create the new StreamReader
        Dim srReader As New StreamReader(fs)

        'Find every listItemID that has a matching lngListID
        While srReader.Peek <> -1
            'Read one line
            strLine = srReader.ReadLine

            'Identify the ListID and check to see if it matches
            If CType(strFieldValue(strLine, 2), Long) = lngListID Then
                'Add a new item to the collection
                iitem = New CItem
                ' Field 3 is the ItemID, so lngID holds the item, not the list item. The list
                ' item's own ID goes to lngListItemID.
                iitem.lngID = CType(strFieldValue(strLine, 3), Long)
                iitem.lngListItemID = CType(strFieldValue(strLine, 1), Long)
                iitem.decPrice = Decimal.Parse(strFieldValue(strLine, 4), CultureInfo.InvariantCulture)
                iitem.dblQuantity = Double.Parse(strFieldValue(strLine, 5), CultureInfo.InvariantCulture)
                icItems.Add(iitem)
            End If
        End While
        Return icItems
    End Function

End Class
