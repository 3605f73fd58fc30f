''' <summary>
''' Program-wide demo state and the field reader that every CFile* class uses on its lines.
''' </summary>
Public Module MGlobal

    ''' <summary>
    ''' True until a registration number is validated, at start or through FrmRegister.
    ''' </summary>
    Public g_blnIsDemo As Boolean = True

    ''' <summary>
    ''' The most items a list may hold in demo mode, the number the printed demo text states.
    ''' </summary>
    Public Const g_intDemoMaxListItems As Integer = 50

    ''' <summary>
    ''' Returns the 1-based field of a delimited line, or String.Empty when the line has fewer
    ''' fields. Example: field 2 of "5,Dairy,True" is "Dairy", field 4 is empty.
    ''' </summary>
    Public Function strFieldValue(ByVal strLine As String, ByVal intField As Integer, Optional ByVal strDelimiter As String = ",") As String
        Dim astrFields() As String = Split(strLine, strDelimiter)

        If intField > astrFields.Length Then
            Return String.Empty
        End If
        Return astrFields(intField - 1)
    End Function

End Module
