Option Explicit On
Option Strict On

Imports System.IO

''' <summary>
''' Opens and closes the file on every call instead of keeping a stream. Each line is
''' ListID,Name,Date,TaxRate,StoreID.
''' </summary>
Public Class CFileLists
    Dim c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Const c_strFileName As String = "Lists.txt"
    Const c_strDelimiter As String = ","

    ''' <summary>
    ''' With no file the first ID is 1, and the append writer creates the file. Otherwise the ID is
    ''' the highest plus one, e.g. 2, 9 and 4 give 10.
    ''' </summary>
    Public Function Add(ByVal strName As String, ByVal datDate As Date, ByVal dblTaxRate As Double, ByVal lngStoreID As Long) As Long
        Dim lngID As Long
        Dim strLine As String
        Dim swAddItem As StreamWriter = Nothing
        Dim srReader As StreamReader = Nothing
        Dim lngCurrentID As Long = 0
        Dim lngHighestID As Long = 0

        Try
            'Check for existing file
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                'Find the highest ID value
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)    'Create the StreamReader

                While srReader.Peek <> -1    'Read through to find the highest ListID
                    strLine = srReader.ReadLine 'Read one line
                    'Identify the listID and set lngCurrentID
                    lngCurrentID = CType(strFieldValue(strLine, 1), Long)
                    'Compare against lngHighestID and set that variable if necessary
                    If lngCurrentID > lngHighestID Then
                        lngHighestID = lngCurrentID
                    End If
                End While
                ' The reader must be closed before the writer opens the same path. The reader's
                ' share mode does not allow another handle to write.
                srReader.Close()
            End If

            'Set the value to be used for the new entry
            lngID = lngHighestID + 1

            'Create the StreamWriter for the file, setting future writes to append
            swAddItem = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'True here means subsequent writes will append to the file
            ' The date is written as text in the current culture, which GetList's CType also uses.
            ' The tax rate is written in the invariant culture, so its decimal point is never the
            ' comma that separates the fields, and a comma in the name is dropped.
            swAddItem.WriteLine(lngID & "," & Replace(strName, c_strDelimiter, String.Empty) & "," & datDate & "," & dblTaxRate.ToString(CultureInfo.InvariantCulture) & "," & lngStoreID)
            swAddItem.Close()

            'Set the return value equal to the ID of the new entry
            Add = lngID
        Finally
            'Close open streams
            If srReader IsNot Nothing Then srReader.Close()
            ' Close on a stream that is already closed does nothing, so closing again here is
            ' harmless.
            If swAddItem IsNot Nothing Then swAddItem.Close()
        End Try
    End Function

    ''' <summary>
    ''' StoreID cannot be changed here; the stored value is kept. If the ID is not found, lngStoreID
    ''' stays 0 and the appended record gets store 0.
    ''' </summary>
    Public Sub Update(ByVal lngListID As Long, ByVal strNewName As String, ByVal datNewDate As Date, ByVal dblNewTaxRate As Double)
        Dim strName As String = String.Empty
        Dim datDate As Date
        Dim dblTaxRate As Double
        Dim lngStoreID As Long
        Dim swNewList As StreamWriter = Nothing

        Try
            ' Must run before Delete, which removes the record being read.
            GetList(lngListID, strName, datDate, dblTaxRate, lngStoreID)

            'Delete the existing record
            Delete(lngListID)

            'Insert the new information into the Lists file
            swNewList = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'True here means subsequent writes will append to the file
            swNewList.WriteLine(lngListID & "," & Replace(strNewName, c_strDelimiter, String.Empty) & "," & datNewDate & "," & dblNewTaxRate.ToString(CultureInfo.InvariantCulture) & "," & lngStoreID)
            swNewList.Close()
        Finally
            If swNewList IsNot Nothing Then swNewList.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Throws if the file does not exist. Every line with the ID is removed. If no lines remain,
    ''' strData stays Nothing and the file is written empty.
    ''' </summary>
    Public Sub Delete(ByVal lngListID As Long)
        Dim srReader As StreamReader = Nothing 'The StreamReader 
        Dim strLine As String 'The line from the file
        Dim strData As String = Nothing 'The new file data
        Dim swOut As StreamWriter = Nothing 'The StreamWriter with which to re-write the file

        Try
            srReader = New StreamReader(c_strDataDirectory & c_strFileName) 'Create the StreamReader
            'Go through the file, appending everything but the line to be deleted to strData
            While srReader.Peek <> -1
                strLine = srReader.ReadLine
                If CType(strFieldValue(strLine, 1), Long) <> lngListID Then 'If the listID is not the one we want to delete
                    strData = strData & strLine & vbCrLf 'append that line to the new data
                End If
            End While
            ' Closed before the overwrite writer opens the same path.
            srReader.Close()
            ' False truncates the file, so only the kept lines remain.
            swOut = New StreamWriter(c_strDataDirectory & c_strFileName, False) 'Create the StreamWriter
            swOut.Write(strData) 'Write the new data
            swOut.Close()
        Finally
            'Close open streams
            If srReader IsNot Nothing Then srReader.Close()
            If swOut IsNot Nothing Then swOut.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The first matching line wins. With no match the ByRef values are left unchanged. Exit Sub
    ''' inside Try still runs Finally, so the reader is closed.
    ''' </summary>
    Public Sub GetList(ByVal lngListID As Long, ByRef strName As String, ByRef datDate As Date, ByRef dblTaxRate As Double, ByRef lngStoreID As Long)
        Dim srReader As StreamReader = Nothing
        Dim strLine As String
        Try
            'Create the new StreamReader
            srReader = New StreamReader(c_strDataDirectory & c_strFileName)

            'start looking for ListID
            While srReader.Peek <> -1
                strLine = srReader.ReadLine 'Read one line
                'Identify the listID and compare against lngListID.
                If CType(strFieldValue(strLine, 1), Long) = lngListID Then
                    strName = strFieldValue(strLine, 2) 'Set the out parameter
                    datDate = CType(strFieldValue(strLine, 3), Date) 'Set the out parameter
                    dblTaxRate = Double.Parse(strFieldValue(strLine, 4), CultureInfo.InvariantCulture) 'Set the out parameter
                    lngStoreID = CType(strFieldValue(strLine, 5), Long) 'Set the out parameter
                    Exit Sub 'Exit here because we're finished
                End If
                'otherwise, keep going
            End While
            srReader.Close()
        Finally
            If srReader IsNot Nothing Then srReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns every ListID in ascending order. Returns Nothing when the file is missing or has no
    ''' lines.
    ''' </summary>
    Public Function a_GetListIDs() As Long()
        Dim lngListIDs() As Long = Nothing
        Dim srReader As StreamReader = Nothing
        Dim intCount As Integer = 0
        Dim strRecord As String
        Dim lngCurrentID As Long

        Try
            'Create the StreamReader if the file exists
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1 'Read all available records
                    strRecord = srReader.ReadLine 'Read one record 
                    lngCurrentID = CType(strFieldValue(strRecord, 1), Long) 'Pick out the listID
                    'Resize the array
                    ReDim Preserve lngListIDs(intCount)
                    lngListIDs(intCount) = lngCurrentID
                    intCount = intCount + 1
                End While
                srReader.Close()
            End If

            'Sort the array of ids into ascending order
            If Not lngListIDs Is Nothing Then Array.Sort(lngListIDs)

            'Set the return value to equal the array of sorted list IDs
            Return lngListIDs
        Finally
            If srReader IsNot Nothing Then srReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Filters on field 5, the StoreID. Returns Nothing when no list matches.
    ''' </summary>
    Public Function a_GetStoreListIDs(ByVal lngStoreID As Long) As Long()
        Dim lngListIDs() As Long = Nothing
        Dim srReader As StreamReader = Nothing
        Dim intCount As Integer = 0
        Dim strRecord As String
        Dim lngCurrentID As Long
        Dim lngCurrentStoreID As Long

        Try
            'Create the StreamReader if the file exists
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srReader = New StreamReader(c_strDataDirectory & c_strFileName)
                While srReader.Peek <> -1 'Read all available records
                    strRecord = srReader.ReadLine 'Read one record 
                    lngCurrentStoreID = CType(strFieldValue(strRecord, 5), Long) 'Pick out the storeID
                    If lngCurrentStoreID = lngStoreID Then 'If this list has the desired storeID, capture the listID
                        lngCurrentID = CType(strFieldValue(strRecord, 1), Long) 'Pick out the listID
                        'Resize the array
                        ReDim Preserve lngListIDs(intCount)
                        lngListIDs(intCount) = lngCurrentID
                        intCount = intCount + 1
                    End If
                End While
                srReader.Close()
            End If

            'Sort the array of ids into ascending order
            If Not lngListIDs Is Nothing Then Array.Sort(lngListIDs)

            'Set the return value to equal the array of sorted list IDs
            Return lngListIDs
        Finally
            'Close the StreamReader
            If srReader IsNot Nothing Then srReader.Close()
        End Try
    End Function

End Class
