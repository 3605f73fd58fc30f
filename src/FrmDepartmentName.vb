''' <summary>
''' Asks for a department name when FrmAddEditDepartment adds or renames one. The caller reads
''' txtDepartmentName.Text after OK.
''' </summary>
Public Class FrmDepartmentName

    ''' <summary>
    ''' Typed commas are discarded, since the departments file is comma-separated.
    ''' </summary>
    Private Sub txtDepartmentName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDepartmentName.KeyPress
        If e.KeyChar = "," Then
            e.Handled = True
        End If
    End Sub

End Class
