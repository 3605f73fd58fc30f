''' <summary>
''' Edit > Options: the tax rate that CreateNewList gives new lists, shown as a percent and saved
''' as a fraction, and the LargePrint option that the print handlers read as "True" or "False".
''' </summary>
Public Class frmOptions

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim objOptions As New COptions
        Dim dblTaxRate As Double

        ' An option never saved falls back to 0.08, as in CreateNewList.
        Try
            dblTaxRate = objOptions.GetOption("TaxRate")
        Catch
            dblTaxRate = 0.08
        End Try
        Me.txtTaxRate.Text = Format(dblTaxRate, "Percent")
        Me.chkLargePrint.Checked = (objOptions.GetOption("LargePrint") = "True")
    End Sub

    ''' <summary>
    ''' Saves only when the rate, stripped of spaces and "%", is numeric; otherwise the dialog stays
    ''' open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim objOptions As New COptions
        Dim strTaxRate As String = Replace(Replace(Me.txtTaxRate.Text, " ", ""), "%", "")

        If IsNumeric(strTaxRate) Then
            objOptions.SaveOption("TaxRate", CStr(CDbl(strTaxRate) / 100))
            objOptions.SaveOption("LargePrint", CStr(Me.chkLargePrint.Checked))
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("The Tax Rate must be a number")
        End If
    End Sub

End Class
