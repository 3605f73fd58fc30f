' Stores list entries as comma-separated rows in a text file in the Data folder beside the
' executable, and reads them back by scanning the whole file. Add gives each new row the highest
' ID found plus one. Update reads the old row with GetItem, removes it with Delete and appends the
' edited row under the same ID, so an edited row moves to the end of the file. a_GetListItemIDs
' collects the entry IDs of one list. Every method opens and closes its own reader or writer, so
' no stream stays open between calls.
Imports System.IO

''' <summary>
''' Keeps one row per list entry in ListItems.txt, with fields 1 to 5: entry number, list, item,
''' price and quantity, the last two in the invariant culture.
''' </summary>
Public Class CFileListItems
#Region "Declarations"
    ''' <summary>
    ''' Folder for the data file; every method joins it with the file name to get the path.
    ''' </summary>
    Private c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Private Const c_strFileName As String = "ListItems.txt"
    Private Const c_strDelimiter As String = ","
#End Region

    ''' <summary>
    ''' Appends a row for an item on a list and returns its new entry ID. For example, with rows
    ''' numbered 3, 7 and 5 the scan finds 7 and the new row gets 8. With no file, or an empty one,
    ''' the ID is 1.
    ''' </summary>
    Public Function Add(ByVal lngListID As Long, ByVal lngItemID As Long, ByVal decPrice As Decimal, ByVal dblQuantity As Double) As Long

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
            ' A missing file means there are no rows yet, so the maximum stays 0.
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

#Region "Add new item to list item file"
            ' Opening with append True creates the file if it is missing and writes the row after
            ' the existing ones.
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                .WriteLine(lngNewID & c_strDelimiter & lngListID & c_strDelimiter & lngItemID & c_strDelimiter & decPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & dblQuantity.ToString(CultureInfo.InvariantCulture))
            End With
            swWriter.Close()

            Return lngNewID

#End Region

        Finally
            ' Closes the streams if an exception left them open. On the normal path they are
            ' already closed, and closing them again has no further effect.
            If Not srReader Is Nothing Then
                srReader.Close()
            End If
            If Not swWriter Is Nothing Then
                swWriter.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replaces the price and quantity of one entry and keeps its list and item IDs. GetItem must
    ''' run before Delete, because Delete removes the row the old values come from.
    ''' </summary>
    Public Sub Update(ByVal lngListItemID As Long, ByVal decNewPrice As Decimal, ByVal dblNewQuantity As Double)

#Region "Vars"
        Dim decPrice As Decimal
        Dim dblQuantity As Double

        Dim lngListID As Long
        Dim lngItemID As Long
        Dim swWriter As StreamWriter
#End Region

        Try

#Region "GetItem"
            GetItem(lngListItemID, lngListID, lngItemID, decPrice, dblQuantity)
#End Region

            Me.Delete(lngListItemID)

#Region "Add edited item to list item file"
            swWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            With swWriter
                .WriteLine(lngListItemID & c_strDelimiter & lngListID & c_strDelimiter & lngItemID & c_strDelimiter & decNewPrice.ToString(CultureInfo.InvariantCulture) & c_strDelimiter & dblNewQuantity.ToString(CultureInfo.InvariantCulture))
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
    ''' Removes every row whose first field equals the ID, so duplicated IDs all go. It collects the
    ''' kept rows into one string and then rewrites the whole file with it.
    ''' </summary>
    Public Sub Delete(ByVal lngListItemID As Long)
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
                If CLng(strFieldValue(strLine, 1)) <> lngListItemID Then
                    strLines = strLines & strLine & vbCrLf
                End If
            End While
            srReader.Close()
#End Region

#Region "Clear and overwrite the file with the good lines"
            ' Append False truncates the file before the kept rows are written back; if no rows
            ' remain, the file is left empty.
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
    ''' Fills the ByRef outputs from the first row whose entry ID matches and stops there. If no row
    ''' matches, the outputs keep the values the caller passed in.
    ''' </summary>
    Public Sub GetItem(ByVal lngListItemID As Long, ByRef lngListID As Long, ByRef lngItemID As Long, ByRef decPrice As Decimal, ByRef dblQuantity As Double)

#Region "Vars"
        Dim srReader As StreamReader
        Dim strLine As String
#End Region

        Try
            srReader = New StreamReader(c_strDataDirectory & c_strFileName)
            While srReader.Peek <> -1
                strLine = srReader.ReadLine
                If CLng(strFieldValue(strLine, 1)) = lngListItemID Then
                    lngListID = strFieldValue(strLine, 2)
                    lngItemID = strFieldValue(strLine, 3)
                    ' Price and quantity are parsed in the invariant culture, the same culture Add
                    ' and Update write them in, so a decimal point reads back the same under any
                    ' user culture.
                    decPrice = Decimal.Parse(strFieldValue(strLine, 4), CultureInfo.InvariantCulture)
                    dblQuantity = Double.Parse(strFieldValue(strLine, 5), CultureInfo.InvariantCulture)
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

    ''' <summary>
    ''' Returns the entry IDs of one list in ascending order. It returns Nothing when the file is
    ''' missing or no row belongs to the list, so callers must check for Nothing before using the
    ''' array.
    ''' </summary>
    Public Function a_GetListItemIDs(ByVal lngListID As Long) As Long()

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
                    If CLng(strFieldValue(strLine, 2)) = lngListID Then
                        lngID = strFieldValue(strLine, 1)
                        ' The array grows by one slot for each match, keeping earlier IDs, so it
                        ' always holds exactly lngIndex entries.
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

End Class
