Option Explicit On
Option Strict On

Imports System.IO

''' <summary>
''' Each line is name=value. A name may appear more than once, because Add never checks for an
''' existing one.
''' </summary>
Public Class CFileOptions
    Dim c_strDataDirectory As String = Application.StartupPath & "\Data\"
    Const c_strFileName As String = "Options.txt"
    Const c_strDelimiter As String = "="
    ''' -----------------------------------------------------------------------------
    ''' <summary>Appends a name=value record to the options file.</summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Add(ByVal strName As String, ByVal strValue As String)
        Dim swOptions As StreamWriter = Nothing
        Try
            swOptions = New StreamWriter(c_strDataDirectory & c_strFileName, True) 'True here means subsequent writes will append to the file
            swOptions.WriteLine(strName & c_strDelimiter & strValue)
            swOptions.Close()
        Finally
            If swOptions IsNot Nothing Then swOptions.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every line whose name matches. A missing file is left alone and nothing is thrown.
    ''' </summary>
    Public Sub Delete(ByVal strName As String)
        Dim swOptions As StreamWriter = Nothing
        Dim srOptions As StreamReader = Nothing
        Dim strLine As String = String.Empty
        Dim NewData As String = String.Empty
        Try
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srOptions = New StreamReader(c_strDataDirectory & c_strFileName)
                'Go through the file, appending everything but the record to be deleted to NewData
                While srOptions.Peek <> -1
                    strLine = srOptions.ReadLine
                    If strFieldValue(strLine, 1, c_strDelimiter) <> strName Then
                        NewData = NewData & strLine & vbCrLf
                    End If
                End While
                srOptions.Close()
                swOptions = New StreamWriter(c_strDataDirectory & c_strFileName, False)
                swOptions.Write(NewData)
                swOptions.Close()
            End If
        Finally
            If srOptions IsNot Nothing Then srOptions.Close()
            If swOptions IsNot Nothing Then swOptions.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works whether or not the name exists, since Delete ignores absent names. The setting moves
    ''' to the end of the file.
    ''' </summary>
    Public Sub Update(ByVal strName As String, ByVal strNewValue As String)
        Delete(strName)
        Add(strName, strNewValue)
    End Sub

    ''' <summary>
    ''' Returns an empty string when the file or name is missing, so an empty value and an absent
    ''' setting look the same. The first match wins.
    ''' </summary>
    Public Function GetValue(ByVal strName As String) As String
        Dim srOptions As StreamReader = Nothing
        Dim strData As String
        Dim blnStop As Boolean = False
        Dim strReturnValue As String = String.Empty
        Try
            If File.Exists(c_strDataDirectory & c_strFileName) Then
                srOptions = New StreamReader(c_strDataDirectory & c_strFileName)
                'start at the beginning of the file looking for the record with the name specified in the call.
                While (srOptions.Peek <> -1) And Not blnStop
                    strData = srOptions.ReadLine
                    'does this record have the name that is in the call to this method.
                    If strFieldValue(strData, 1, c_strDelimiter) = strName Then
                        blnStop = True 'stop looking because we found our record
                        strReturnValue = strFieldValue(strData, 2, c_strDelimiter)
                    End If
                End While
                srOptions.Close()
            End If
            GetValue = strReturnValue
        Finally
            If srOptions IsNot Nothing Then srOptions.Close()
        End Try
    End Function

End Class
