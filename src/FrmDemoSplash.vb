''' <summary>
''' Shown at each start in demo mode. Continue closes it with OK once intCountDown, counted down
''' once a second, reaches 0; Register closes it at once with Cancel, leaving the seconds still to
''' wait in intCountDown.
''' </summary>
Public Class FrmDemoSplash

    Public intCountDown As Integer

    Private Sub FrmDemoSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowCountDown()
        Me.tmrCountDown.Enabled = (intCountDown > 0)
    End Sub

    Private Sub tmrCountDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCountDown.Tick
        intCountDown -= 1
        ShowCountDown()
        If intCountDown <= 0 Then
            Me.tmrCountDown.Enabled = False
        End If
    End Sub

    Private Sub ShowCountDown()
        Me.lblCountDown.Text = "Continue in " & intCountDown & " seconds"
        Me.btnContinue.Enabled = (intCountDown <= 0)
    End Sub

End Class
