''' <summary>
''' Saves and reads named string options, creating a new CFileOptions object for each call and
''' passing the name and value straight through.
''' </summary>
Public Class COptions
  Public Sub SaveOption(ByVal strName As String, ByVal strValue As String)
    Dim objFileOptions As New CFileOptions
    objFileOptions.Update(strName, strValue)
  End Sub

  Public Function GetOption(ByVal strName As String) As String
    Dim objFileOptions As New CFileOptions
    Return objFileOptions.GetValue(strName)
  End Function

End Class
