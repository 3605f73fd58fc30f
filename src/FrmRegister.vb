''' <summary>
''' Takes the three parts of a registration number. OK returns only for a number that
''' CRegistration.Validate accepts, after it is saved; any other number is refused and the dialog
''' stays open.
''' </summary>
Public Class FrmRegister

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim objRegistration As New CRegistration

        If objRegistration.Validate(Me.txtRegNum1.Text, Me.txtRegNum2.Text, Me.txtRegNum3.Text) Then
            objRegistration.SaveToFile(Me.txtRegNum1.Text, Me.txtRegNum2.Text, Me.txtRegNum3.Text)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("The registration number is not valid.", MsgBoxStyle.Exclamation, "Register")
        End If
    End Sub

End Class
