''' <summary>
''' Checks a three-part registration code, and stores or reloads the parts as options RegNum1 to
''' RegNum3 through COptions. ValidateSaved runs the same check on the stored parts.
''' </summary>
Public Class CRegistration
  Public Function Validate(ByVal strPart1 As String, _
                           ByVal strPart2 As String, _
                           ByVal strPart3 As String) As Boolean
    Dim blnValid As Boolean
    blnValid = False
    ' And evaluates every test. Part 1 is only checked for length 3, part 2 must be five numeric
    ' characters, and part 3 must equal the fixed text ignoring case.
    If strPart1.Length = 3 And strPart2.Length = 5 And IsNumeric(strPart2) And strPart3.ToUpper = "AWK" Then
      Dim int1 As Integer = CInt(strPart2.Substring(0, 1))
      Dim int2 As Integer = CInt(strPart2.Substring(1, 1))
      Dim int3 As Integer = CInt(strPart2.Substring(2, 1))
      Dim int4 As Integer = CInt(strPart2.Substring(3, 1))
      Dim int5 As Integer = CInt(strPart2.Substring(4, 1))
      Dim intTotal As Integer = int1 + int2 + int3 + int4 + int5

      ' The digit sum must be at least 14 and a multiple of 7. For example, 23450 sums to 14 and
      ' passes, 00007 sums to 7 and fails, and 99999 sums to 45 and fails.
      If intTotal >= 14 Then
        If intTotal Mod 7 = 0 Then
          blnValid = True
        End If
      End If

    End If

    Return blnValid
  End Function

  Public Sub SaveToFile(ByVal strPart1 As String, _
                        ByVal strPart2 As String, _
                        ByVal strPart3 As String)
    Dim objOptions As New COptions

    objOptions.SaveOption("RegNum1", strPart1)
    objOptions.SaveOption("RegNum2", strPart2)
    objOptions.SaveOption("RegNum3", strPart3)
  End Sub

  Public Function ValidateSaved() As Boolean
    Dim strPart1 As String
    Dim strPart2 As String
    Dim strPart3 As String
    Dim objOptions As New COptions

    strPart1 = objOptions.GetOption("RegNum1")
    strPart2 = objOptions.GetOption("RegNum2")
    strPart3 = objOptions.GetOption("RegNum3")

    Return Me.Validate(strPart1, strPart2, strPart3)

  End Function

End Class
