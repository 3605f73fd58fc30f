<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmDemoSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDemo As System.Windows.Forms.Label
    Friend WithEvents lblCountDown As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents tmrCountDown As System.Windows.Forms.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblDemo = New System.Windows.Forms.Label
        Me.lblCountDown = New System.Windows.Forms.Label
        Me.btnContinue = New System.Windows.Forms.Button
        Me.btnRegister = New System.Windows.Forms.Button
        Me.tmrCountDown = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblDemo
        '
        Me.lblDemo.Location = New System.Drawing.Point(8, 16)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(284, 48)
        Me.lblDemo.TabIndex = 0
        Me.lblDemo.Text = "Demo Version" & ControlChars.CrLf & ControlChars.CrLf & "Thank you for trying Grocery List Organizer"
        '
        'lblCountDown
        '
        Me.lblCountDown.Location = New System.Drawing.Point(8, 72)
        Me.lblCountDown.Name = "lblCountDown"
        Me.lblCountDown.Size = New System.Drawing.Size(284, 16)
        Me.lblCountDown.TabIndex = 1
        '
        'btnContinue
        '
        Me.btnContinue.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnContinue.Location = New System.Drawing.Point(136, 104)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 2
        Me.btnContinue.Text = "Continue"
        '
        'btnRegister
        '
        Me.btnRegister.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRegister.Location = New System.Drawing.Point(217, 104)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 3
        Me.btnRegister.Text = "Register"
        '
        'tmrCountDown
        '
        Me.tmrCountDown.Interval = 1000
        '
        'FrmDemoSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(300, 139)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.lblCountDown)
        Me.Controls.Add(Me.lblDemo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmDemoSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grocery List"
        Me.ResumeLayout(False)

    End Sub
End Class
