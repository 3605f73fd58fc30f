' Stores departments as comma-separated lines in Departments.txt under the Data folder beside the
' application, with id, name, shown flag, store id and imported department id in that order. Add
' appends a line with the next id. Update, Show and Hide each read the record with GetDepartment,
' remove it with Delete, then append a rewritten line, so a changed department moves to the end of
' the file. The two a_GetDepartmentIDs functions scan the file for one store, and every call opens
' and closes the file itself.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.IO.Directory
Imports System.IO.File
Imports System.Array


Public Class CFileDepartments
    ''' <summary>
    ''' Every method joins this directly with the file name, so it must keep its trailing backslash.
    ''' </summary>
    Private c_strDataDirectory As String = Application.StartupPath & "\Data\"

    Private Const c_strFileName As String = "Departments.txt"
    Private Const c_strDelimiter As String = ","

    ''' <summary>
    ''' Adds a department with imported id 0 and returns its new id.
    ''' </summary>
    Public Function Add(ByVal lngStoreID As Long, ByVal strName As String) As Long
        Return (Add(lngStoreID, strName, 0))
        'Return department id
    End Function

    ''' <summary>
    ''' Finds the highest id already in the file and appends the new record with that plus one; e.g.
    ''' ids 3, 7 and 5 give 8, and a missing or empty file gives 1. Only the maximum counts, so if
    ''' the highest-numbered line has been deleted, its id is handed out again.
    ''' </summary>
    Public Function Add(ByVal lngStoreID As Long, ByVal strName As String, _
                        ByVal lngImportedDeptID As Long) As Long

        'Return department id

        Dim objStreamWriter As StreamWriter = Nothing
        Dim objStreamReader As StreamReader = Nothing
        Dim strDepartmentString As String
        Dim lngTempDepartmentID, lngMaxDepartmentID, lngNewDepartmentID As Long

        lngMaxDepartmentID = 0
        lngTempDepartmentID = 0

        Try
            'get the next department id
            If File.Exists(c_strDataDirectory & c_strFileName) Then

                objStreamReader = New StreamReader(c_strDataDirectory & c_strFileName)
                Do While objStreamReader.Peek <> -1
                    strDepartmentString = objStreamReader.ReadLine
                    ' The id is the first field written; a line whose id is not a number makes
                    ' CLng throw, and the Finally block then closes the reader.
                    lngTempDepartmentID = CLng(strFieldValue(strDepartmentString, 1))
                    If lngTempDepartmentID > lngMaxDepartmentID Then
                        lngMaxDepartmentID = lngTempDepartmentID
                    End If
                Loop
                objStreamReader.Close()
            End If

            lngNewDepartmentID = lngMaxDepartmentID + 1

            'Add department 
            objStreamWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            ' New departments always start shown. CStr(True) writes True, which CBool reads back
            ' in GetDepartment. A comma in the name is dropped, since it separates the fields.
            objStreamWriter.WriteLine(CStr(lngNewDepartmentID) & c_strDelimiter & strName.Replace(c_strDelimiter, String.Empty) & c_strDelimiter & _
            CStr(True) & c_strDelimiter & CStr(lngStoreID) & _
            c_strDelimiter & CStr(lngImportedDeptID))

            objStreamWriter.Close()

            Add = lngNewDepartmentID
        Finally
            ' Both streams are closed again here so that an exception partway through does not
            ' leave the file open; closing an already closed stream has no effect.
            If objStreamReader Is Nothing = False Then
                objStreamReader.Close()
            End If

            If objStreamWriter Is Nothing = False Then
                objStreamWriter.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replaces only the name, stripping commas as Add does; the shown flag, store id and imported
    ''' id are read first and written back unchanged.
    ''' </summary>
    Public Sub Update(ByVal lngDepartmentID As Long, ByVal strName As String)
        Dim objStreamWriter As StreamWriter = Nothing
        Dim strDepartmentName As String = String.Empty
        Dim blnShow As Boolean
        Dim lngImportedDeptID As Long
        Dim lngStoreID As Long

        Try
            'Get current department so that all data except the name can be preserved
            GetDepartment(lngDepartmentID, strDepartmentName, blnShow, lngStoreID, lngImportedDeptID)

            ' GetDepartment must run before this line, since after Delete the old values are no
            ' longer in the file.
            Delete(lngDepartmentID) 'this is the existing department that gets deleted

            'Replace the department with the same data except the new name.
            objStreamWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            objStreamWriter.WriteLine(CStr(lngDepartmentID) & c_strDelimiter & strName.Replace(c_strDelimiter, String.Empty) & c_strDelimiter & _
            CStr(blnShow) & c_strDelimiter & _
            CStr(lngStoreID) & c_strDelimiter & _
            CStr(lngImportedDeptID))

            objStreamWriter.Close()
        Finally
            If objStreamWriter Is Nothing = False Then
                objStreamWriter.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the file without the lines whose id matches, collecting the kept lines in memory
    ''' joined by CrLf and then overwriting the file. Every matching line is removed, not only the
    ''' first.
    ''' </summary>
    Public Sub Delete(ByVal lngDepartmentID As Long)
        Dim objStreamReader As StreamReader = Nothing
        Dim strDepartmentString As String = String.Empty
        Dim strAllDepartments As String = String.Empty

        Dim objStreamWriter As StreamWriter = Nothing

        Try
            objStreamReader = New StreamReader(c_strDataDirectory & c_strFileName)
            Do While objStreamReader.Peek <> -1
                strDepartmentString = objStreamReader.ReadLine
                If CLng(strFieldValue(strDepartmentString, 1)) <> lngDepartmentID Then
                    strAllDepartments = strAllDepartments & strDepartmentString & vbCrLf
                End If
            Loop
            objStreamReader.Close()

            objStreamWriter = New StreamWriter(c_strDataDirectory & c_strFileName, False)
            objStreamWriter.Write(strAllDepartments)
            objStreamWriter.Close()
        Finally
            If objStreamReader Is Nothing = False Then
                objStreamReader.Close()
            End If

            If objStreamWriter Is Nothing = False Then
                objStreamWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Scans for the first line whose id matches and fills the ByRef arguments from its fields; if
    ''' no line matches, the arguments keep the values the caller passed in. CBool accepts the True
    ''' or False text that CStr writes.
    ''' </summary>
    Public Sub GetDepartment(ByVal lngDepartmentID As Long, _
                            ByRef strName As String, ByRef blnShow As Boolean, _
                            ByRef lngStoreID As Long, ByRef lngImportedDeptID As Long)

        Dim objStreamReader As StreamReader = Nothing
        Dim strDepartmentString As String = String.Empty

        Try
            objStreamReader = New StreamReader(c_strDataDirectory & c_strFileName)
            Do While objStreamReader.Peek <> -1
                strDepartmentString = objStreamReader.ReadLine
                If CLng(strFieldValue(strDepartmentString, 1)) = lngDepartmentID Then
                    strName = strFieldValue(strDepartmentString, 2)
                    blnShow = CBool(strFieldValue(strDepartmentString, 3))
                    lngStoreID = CLng(strFieldValue(strDepartmentString, 4))
                    ' An empty fifth field is read as imported id 0 instead of being passed to
                    ' CLng.
                    If strFieldValue(strDepartmentString, 5) = String.Empty Then
                        lngImportedDeptID = 0
                    Else
                        lngImportedDeptID = CLng(strFieldValue(strDepartmentString, 5))
                    End If

                    Exit Do
                End If
            Loop
            objStreamReader.Close()
        Finally
            If objStreamReader Is Nothing = False Then
                objStreamReader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Collects ids of this store's lines whose shown flag is True, growing the array by one slot
    ''' per match, then sorts it ascending; e.g. matches 9, 2 and 5 return 2, 5, 9. When the file is
    ''' missing or nothing matches, the result is Nothing rather than an empty array, so callers
    ''' must test for it.
    ''' </summary>
    Public Function a_GetDepartmentIDsShown(ByVal lngStoreID As Long) As Long()

        'Return sorted array of the store's shown department ids

        Dim objStreamReader As StreamReader = Nothing
        Dim lngStoreDepartments() As Long = Nothing
        Dim intDepartmentCount As Integer = 0
        Dim lngValue As Long
        Dim strDepartmentString As String

        Try

            If File.Exists(c_strDataDirectory & c_strFileName) Then

                objStreamReader = New StreamReader(c_strDataDirectory & c_strFileName)
                Do While objStreamReader.Peek <> -1
                    strDepartmentString = objStreamReader.ReadLine
                    ' And evaluates both conversions for every line, so each line needs a
                    ' parseable flag and store id even when the flag is False.
                    If CBool(strFieldValue(strDepartmentString, 3)) And _
                       CLng(strFieldValue(strDepartmentString, 4)) = lngStoreID Then

                        lngValue = CLng(strFieldValue(strDepartmentString, 1))
                        ReDim Preserve lngStoreDepartments(intDepartmentCount)
                        lngStoreDepartments(intDepartmentCount) = lngValue
                        intDepartmentCount += 1

                    End If
                Loop
                objStreamReader.Close()
            End If
            If lngStoreDepartments Is Nothing = False Then
                Sort(lngStoreDepartments)
            End If

            Return (lngStoreDepartments)

        Finally
            If objStreamReader Is Nothing = False Then
                objStreamReader.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same scan as a_GetDepartmentIDsShown but ignores the shown flag and leaves the ids in file
    ''' order, which Update, Show and Hide change by moving rewritten lines to the end. Returns
    ''' Nothing when the file is missing or no line matches.
    ''' </summary>
    Public Function a_GetDepartmentIDs(ByVal lngStoreID As Long) As Long()

        Dim objStreamReader As StreamReader = Nothing
        Dim lngStoreDepartments() As Long = Nothing
        Dim intDepartmentCount As Integer = 0
        Dim lngValue As Long
        Dim strDepartmentString As String

        Try

            If File.Exists(c_strDataDirectory & c_strFileName) Then

                objStreamReader = New StreamReader(c_strDataDirectory & c_strFileName)
                Do While objStreamReader.Peek <> -1
                    strDepartmentString = objStreamReader.ReadLine
                    If CLng(strFieldValue(strDepartmentString, 4)) = lngStoreID Then
                        lngValue = CLng(strFieldValue(strDepartmentString, 1))
                        ReDim Preserve lngStoreDepartments(intDepartmentCount)
                        lngStoreDepartments(intDepartmentCount) = lngValue
                        intDepartmentCount += 1
                    End If
                Loop
                objStreamReader.Close()
            End If

            Return (lngStoreDepartments)

        Finally
            If objStreamReader Is Nothing = False Then
                objStreamReader.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rewrites the department with the shown flag set to True, keeping the name, store id and
    ''' imported id that GetDepartment reads.
    ''' </summary>
    Public Sub Show(ByVal lngDepartmentId As Long)

        'This is called to set shown=true

        Dim objStreamWriter As StreamWriter = Nothing
        Dim strDepartmentName As String = String.Empty
        Dim blnShow As Boolean
        Dim lngImportedDeptID As Long
        Dim lngStoreID As Long

        Try
            'Get current department so it can be shown and the other data preserved
            GetDepartment(lngDepartmentId, strDepartmentName, blnShow, lngStoreID, lngImportedDeptID)

            ' Delete removes every old line with this id before the new one is appended, so the id
            ' appears exactly once afterwards.
            Delete(lngDepartmentId) 'this is the existing department that gets deleted

            'Replace the department with the same data except show = true
            objStreamWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            objStreamWriter.WriteLine(CStr(lngDepartmentId) & _
            c_strDelimiter & strDepartmentName & _
            c_strDelimiter & CStr(True) & _
            c_strDelimiter & CStr(lngStoreID) & _
            c_strDelimiter & CStr(lngImportedDeptID))
            objStreamWriter.Close()

        Finally
            If objStreamWriter Is Nothing = False Then
                objStreamWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of Show that writes the shown flag as False; a hidden department is then left out of
    ''' a_GetDepartmentIDsShown but still returned by a_GetDepartmentIDs.
    ''' </summary>
    Public Sub Hide(ByVal lngDepartmentId As Long)

        'This is called to set shown=false

        Dim objStreamWriter As StreamWriter = Nothing
        Dim strDepartmentName As String = String.Empty
        Dim blnShow As Boolean
        Dim lngImportedDeptID As Long
        Dim lngStoreID As Long

        Try
            'Get current department so it can be hidden and the other data preserved
            GetDepartment(lngDepartmentId, strDepartmentName, blnShow, lngStoreID, lngImportedDeptID)

            Delete(lngDepartmentId) 'this is the existing department that gets deleted

            'Replace the department with the same data except show = false.
            objStreamWriter = New StreamWriter(c_strDataDirectory & c_strFileName, True)
            objStreamWriter.WriteLine(CStr(lngDepartmentId) & _
            c_strDelimiter & strDepartmentName & _
            c_strDelimiter & CStr(False) & _
            c_strDelimiter & CStr(lngStoreID) & _
            c_strDelimiter & CStr(lngImportedDeptID))
            objStreamWriter.Close()


        Finally
            If objStreamWriter Is Nothing = False Then
                objStreamWriter.Close()
            End If
        End Try
    End Sub
End Class
