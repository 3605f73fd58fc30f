Option Explicit On
Option Strict On

Imports System.IO

''' <summary>
''' Each line is ID,Name,Show, where Show is stored as the text True or False.
''' </summary>
Public Class CFilePackageTypes
    Dim c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Const c_strFileName As String = "PackageTypes.txt"
    Const c_strDelimiter As String = ","

    Public Function Add(ByVal strName As String) As Long
        Dim lngID, lngCurrentID, lngHighestID As Long
        Dim strData As String
        Dim swFileOut As StreamWriter = Nothing
        Dim srFile As StreamReader = Nothing
        lngCurrentID = 0
        lngHighestID = 0
        Try
            'Check for existing file
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                'Find the highest ID value
                srFile = New StreamReader(c_strDataDirectory & c_strFileName) 'Create the StreamReader
                While srFile.Peek <> -1 'Read through to find the highest ID
                    strData = srFile.ReadLine 'Read one line
                    lngCurrentID = CType(strFieldValue(strData, 1), Long) 'Identify the ID and set lngCurrentID
                    If lngCurrentID > lngHighestID Then 'Compare against lngHighestID and set that variable if necessary
                        lngHighestID = lngCurrentID
                    End If
                End While
                srFile.Close()
            End If
            ' One more than the highest ID, or 1 when the file is missing or empty. For example,
            ' IDs 1 and 4 give 5.
            lngID = lngHighestID + 1 'Set the value to be used any subsequent ID
            swFileOut = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'Create the StreamWriter with append
            ' A new package type starts shown. A comma in the name is dropped, since it separates
            ' the fields.
            swFileOut.WriteLine(lngID & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & True) 'Add the new record
            swFileOut.Close()
            Add = lngID 'Set the return value equal to the ID of the new entry
        Finally
            If srFile IsNot Nothing Then srFile.Close()
            If swFileOut IsNot Nothing Then swFileOut.Close()
        End Try
    End Function

    ''' <summary>
    ''' Only the name changes; the stored Show flag is kept. If the ID is not found, blnShow is
    ''' False and the appended record is hidden.
    ''' </summary>
    Public Sub Update(ByVal lngPackageTypeID As Long, ByVal strName As String)
        Dim blnShow As Boolean
        Dim strOldName As String = String.Empty
        Dim swFileOut As StreamWriter = Nothing
        Try
            ' Read before Delete, because Delete removes the line holding the Show flag.
            GetPackageType(lngPackageTypeID, strOldName, blnShow)
            Delete(lngPackageTypeID)
            swFileOut = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'Create the StreamWriter for append
            swFileOut.WriteLine(lngPackageTypeID & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & blnShow)
            swFileOut.Close()
        Finally
            If swFileOut IsNot Nothing Then swFileOut.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Throws if the file does not exist. All lines with the ID are removed, and the rest are
    ''' written back in order.
    ''' </summary>
    Public Sub Delete(ByVal lngPackageTypeID As Long)
        Dim strData As String = String.Empty
        Dim strNewData As String = String.Empty
        Dim swFileOut As StreamWriter = Nothing
        Dim srFile As StreamReader = Nothing
        Try
            srFile = New StreamReader(c_strDataDirectory & c_strFileName)  'Create the StreamReader
            While srFile.Peek <> -1     'Go through the file, appending everything but the line to be deleted to strNewData
                strData = srFile.ReadLine
                If CType(strFieldValue(strData, 1), Long) <> lngPackageTypeID Then 'If the ID is not the one we want to delete
                    strNewData = strNewData & strData & vbCrLf 'append that line to the new data
                End If
            End While
            srFile.Close()
            swFileOut = New StreamWriter(c_strDataDirectory & c_strFileName, False) 'Create the StreamWriter
            swFileOut.Write(strNewData)
            swFileOut.Close()
        Finally
            If srFile IsNot Nothing Then srFile.Close()
            If swFileOut IsNot Nothing Then swFileOut.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The first matching line wins. With no match the ByRef values keep what the caller passed in.
    ''' </summary>
    Public Sub GetPackageType(ByVal lngPackageTypeID As Long, ByRef strName As String, ByRef blnShow As Boolean)
        Dim srFile As StreamReader = Nothing
        Dim strData As String = String.Empty
        Try
            srFile = New StreamReader(c_strDataDirectory & c_strFileName) 'Create the new StreamReader
            While srFile.Peek <> -1 'start looking for ID
                strData = srFile.ReadLine 'Read one line
                If CType(strFieldValue(strData, 1), Long) = lngPackageTypeID Then 'Identify the ID and compare against lngPackageTypeID.
                    strName = strFieldValue(strData, 2)
                    ' Parses the True or False text written by Add, Update, Show and Hide.
                    blnShow = CType(strFieldValue(strData, 3), Boolean)
                    Exit Sub 'Exit here because we're finished
                End If
            End While 'otherwise, keep going
            srFile.Close()
        Finally
            If srFile IsNot Nothing Then srFile.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Only records whose Show field is True are returned, in ascending order. Returns Nothing when
    ''' the file is missing or none are shown.
    ''' </summary>
    Function a_GetPackageTypeIDsShown() As Long()
        Dim lngCurrentID As Long
        Dim lngPackageTypeIDs() As Long = Nothing
        Dim intCount As Integer = 0
        Dim strData As String = String.Empty
        Dim sr As StreamReader = Nothing
        Try
            'If the file does not exist, sr will remain nothing and the method will simply return nothing
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                sr = New StreamReader(c_strDataDirectory & c_strFileName) 'Create the StreamReader
                While sr.Peek <> -1 'Read all available records
                    strData = sr.ReadLine 'Read one record
                    If CType(strFieldValue(strData, 3), Boolean) Then
                        lngCurrentID = CType(strFieldValue(strData, 1), Long) 'Pick out the ID
                        ReDim Preserve lngPackageTypeIDs(intCount)
                        lngPackageTypeIDs(intCount) = lngCurrentID
                        intCount = intCount + 1
                    End If
                End While
                sr.Close()
            End If
            'Sort the array of ids into ascending order
            If lngPackageTypeIDs IsNot Nothing Then
                Array.Sort(lngPackageTypeIDs)
            End If
            Return lngPackageTypeIDs
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the record with Show set to True, keeping the name and moving the line to the end.
    ''' An unknown ID appends a record with an empty name.
    ''' </summary>
    Public Sub Show(ByVal lngPackageTypeID As Long)
        Dim blnShow As Boolean
        Dim strName As String = Nothing
        Dim swFileOut As StreamWriter = Nothing
        Try
            GetPackageType(lngPackageTypeID, strName, blnShow)
            Delete(lngPackageTypeID)
            swFileOut = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'Create the StreamWriter for append
            swFileOut.WriteLine(lngPackageTypeID & c_strDelimiter & strName & c_strDelimiter & True)
            swFileOut.Close()
        Finally
            If swFileOut IsNot Nothing Then swFileOut.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as Show but with the flag False. An unknown ID also appends a record with an empty
    ''' name.
    ''' </summary>
    Public Sub Hide(ByVal lngPackageTypeID As Long)
        Dim blnShow As Boolean
        Dim strName As String = String.Empty
        Dim swFileOut As StreamWriter = Nothing
        Try
            GetPackageType(lngPackageTypeID, strName, blnShow)
            Delete(lngPackageTypeID)
            swFileOut = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'Create the StreamWriter for append
            swFileOut.WriteLine(lngPackageTypeID & c_strDelimiter & strName & c_strDelimiter & False)
            swFileOut.Close()
        Finally
            If swFileOut IsNot Nothing Then swFileOut.Close()
        End Try
    End Sub
End Class
