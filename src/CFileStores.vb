' Keeps the list of stores in a comma-separated text file under the Data folder, one line per
' store: ID, name, shown flag and an optional imported store ID. Each method opens the file by
' path and closes it before returning, so no call order is required. Every method except Add and
' a_GetStoreIDsShown expects the file to exist already. Edits read the old line, remove it with
' Delete and append a rebuilt line, so an edited store moves to the end of the file.
Imports System.io
Public Class CFileStores
  Private c_strDataDirectory As String
  Private Const c_strFileName As String = "Stores.txt"
  Private Const c_strDelimiter As String = ","

  Public Sub New()
    c_strDataDirectory = Application.StartupPath & "\Data\"
  End Sub

  Public Function Add(ByVal strName As String) As Long
    Dim sw As System.IO.StreamWriter = Nothing
    Dim sr As System.IO.StreamReader = Nothing
    Dim lngMaxID As Long = 0
    Dim lngID As Long = 0
    Dim lngStoreID As Long
    Try
      'First obtain the next id
      If IO.File.Exists(c_strDataDirectory & c_strFileName) Then
        sr = New System.IO.StreamReader(c_strDataDirectory & c_strFileName)
        While sr.Peek() <> -1
          Dim Line As String = sr.ReadLine
          lngID = CType(strFieldValue(Line, 1), Long)
          If lngID > lngMaxID Then lngMaxID = lngID
        End While
        sr.Close()
      End If
      lngStoreID = lngMaxID + 1

      'Now write the record
      sw = New System.IO.StreamWriter(c_strDataDirectory & c_strFileName, True)
      ' New stores are written shown and without the imported-ID field. A comma in the name is
      ' dropped, since it separates the fields.
      sw.WriteLine(CStr(lngStoreID) & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & True)
      sw.Close()
      Return lngStoreID
    Finally
      ' Closing again here after the Close in the body does nothing further; the Finally matters
      ' when reading or writing throws partway.
      If Not sr Is Nothing Then sr.Close()
      If Not sw Is Nothing Then sw.Close()
    End Try
  End Function

  Public Sub Update(ByVal lngID As Long, ByVal strName As String, ByVal lngImportedStoreID As Long)
    Dim strDataItem As String = String.Empty
    Dim blnShow As Boolean
    Dim lngOldImportedStoreID As Long

    Dim sw As System.IO.StreamWriter = Nothing
    Try
      'First get the existing data (to preserve data)
      GetStore(lngID, strDataItem, blnShow, lngOldImportedStoreID)

      'Now delete it
      Delete(lngID)

      'Now add back
      sw = New System.IO.StreamWriter(c_strDataDirectory & c_strFileName, True)
      sw.WriteLine(CStr(lngID) & c_strDelimiter & Replace(strName, c_strDelimiter, String.Empty) & c_strDelimiter & blnShow & c_strDelimiter & lngImportedStoreID)
      sw.Close()
    Finally
      If Not sw Is Nothing Then sw.Close()
    End Try

  End Sub

  Public Sub Delete(ByVal lngID As Long)
    Dim sr As System.IO.StreamReader = Nothing
    Dim strLine As String = String.Empty
    Dim strNewList As String = String.Empty
    Dim sw As System.IO.StreamWriter = Nothing
    Try
      'First read in entire list
      sr = New System.IO.StreamReader(c_strDataDirectory & c_strFileName)
      While sr.Peek <> -1
        strLine = sr.ReadLine
        ' Every line with this ID is dropped, duplicates included, and the kept lines are rejoined
        ' with CRLF before the file is overwritten.
        If CType(strFieldValue(strLine, 1), Long) <> lngID Then strNewList = strNewList & strLine & vbCrLf
      End While
      sr.Close()

      'Now delete contents of the file
      sw = New System.IO.StreamWriter(c_strDataDirectory & c_strFileName, False)

      'And write the list back, excluding the one deleted
      sw.Write(strNewList)
      sw.Close()
    Finally
      If Not sr Is Nothing Then sr.Close()
      If Not sw Is Nothing Then sw.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Overload that discards the imported store ID.
  ''' </summary>
  Public Sub GetStore(ByVal lngID As Long, ByRef strName As String, ByRef blnShow As Boolean)
    Dim lngImportedStoreID As Long
    GetStore(lngID, strName, blnShow, lngImportedStoreID)
  End Sub

  ''' <summary>
  ''' Fills the ByRef arguments from the first line with this ID and stops; when none matches, they
  ''' keep the caller's values. An empty fourth field gives imported store ID 0.
  ''' </summary>
  Public Sub GetStore(ByVal lngID As Long, ByRef strName As String, ByRef blnShow As Boolean, ByRef lngImportedStoreID As Long)
    Dim sr As System.IO.StreamReader = Nothing
    Dim strLine As String = String.Empty
    Try
      'Loop through items, get correct store
      sr = New System.IO.StreamReader(c_strDataDirectory & c_strFileName)
      While sr.Peek() <> -1
        strLine = sr.ReadLine
        If CType(strFieldValue(strLine, 1), Long) = lngID Then
          strName = strFieldValue(strLine, 2)
          blnShow = CType(strFieldValue(strLine, 3), Boolean)
          If strFieldValue(strLine, 4) = String.Empty Then
            lngImportedStoreID = 0
          Else
            lngImportedStoreID = CType(strFieldValue(strLine, 4), Long)
          End If
          Exit While
        End If
      End While
      sr.Close()
    Finally
      If Not sr Is Nothing Then sr.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Returns the IDs of shown stores sorted ascending, or Nothing when the file is missing or no
  ''' store is shown.
  ''' </summary>
  Public Function a_GetStoreIDsShown() As Long()
    Dim sr As System.IO.StreamReader = Nothing
    Dim arrStoreIDsShown() As Long = Nothing
    Dim i As Integer = 0
    Dim lngStoreID As Long
    Try
      'Loop through the list, retrieving stores shown
      If IO.File.Exists(c_strDataDirectory & c_strFileName) Then
        sr = New System.IO.StreamReader(c_strDataDirectory & c_strFileName)
        While sr.Peek <> -1
          Dim Line As String = sr.ReadLine
          If CType(strFieldValue(Line, 3), Boolean) Then
            lngStoreID = CType(strFieldValue(Line, 1), Long)
            ReDim Preserve arrStoreIDsShown(i)
            arrStoreIDsShown(i) = lngStoreID
            i = i + 1
          End If
        End While
        sr.Close()
      End If

      'Sort
      If Not arrStoreIDsShown Is Nothing Then Array.Sort(arrStoreIDsShown)

      Return arrStoreIDsShown
    Finally
      If Not sr Is Nothing Then sr.Close()
    End Try
  End Function

  ''' <summary>
  ''' Rewrites the store's line with shown True, keeping name and imported ID, and moves it to the
  ''' end of the file. Unlike Add, the rewritten line always has the fourth field.
  ''' </summary>
  Public Sub Show(ByVal lngId As Long)
    Dim strName As String = String.Empty
    Dim blnShow As Boolean
    Dim lngImportedStoreID As Long
    Dim sw As System.IO.StreamWriter = Nothing
    Try
      GetStore(lngId, strName, blnShow, lngImportedStoreID)
      Delete(lngId)

      'Add back
      sw = New System.IO.StreamWriter(c_strDataDirectory & c_strFileName, True)
      sw.WriteLine(CStr(lngId) & c_strDelimiter & strName & c_strDelimiter & True & c_strDelimiter & lngImportedStoreID)
      sw.Close()
    Finally
      If Not sw Is Nothing Then sw.Close()
    End Try
  End Sub
  ''' <summary>
  ''' Same as Show but writes the shown flag as False.
  ''' </summary>
  Public Sub Hide(ByVal lngId As Long)
    Dim strName As String = String.Empty
    Dim blnShow As Boolean
    Dim lngImportedStoreID As Long
    Dim sw As System.IO.StreamWriter = Nothing
    Try
      GetStore(lngId, strName, blnShow, lngImportedStoreID)
      Delete(lngId)

      'Add back
      sw = New System.IO.StreamWriter(c_strDataDirectory & c_strFileName, True)
      sw.WriteLine(CStr(lngId) & c_strDelimiter & strName & c_strDelimiter & False & c_strDelimiter & lngImportedStoreID)
      sw.Close()
    Finally
      If Not sw Is Nothing Then sw.Close()
    End Try
  End Sub
End Class
