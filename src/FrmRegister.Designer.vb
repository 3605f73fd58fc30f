<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmRegister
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

    Friend WithEvents lblRegNum As System.Windows.Forms.Label
    Friend WithEvents txtRegNum1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegNum2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegNum3 As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblRegNum = New System.Windows.Forms.Label
        Me.txtRegNum1 = New System.Windows.Forms.TextBox
        Me.txtRegNum2 = New System.Windows.Forms.TextBox
        Me.txtRegNum3 = New System.Windows.Forms.TextBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblRegNum
        '
        Me.lblRegNum.Location = New System.Drawing.Point(8, 16)
        Me.lblRegNum.Name = "lblRegNum"
        Me.lblRegNum.Size = New System.Drawing.Size(230, 16)
        Me.lblRegNum.TabIndex = 0
        Me.lblRegNum.Text = "Registration Number:"
        '
        'txtRegNum1
        '
        Me.txtRegNum1.Location = New System.Drawing.Point(8, 40)
        Me.txtRegNum1.Name = "txtRegNum1"
        Me.txtRegNum1.Size = New System.Drawing.Size(50, 20)
        Me.txtRegNum1.TabIndex = 1
        '
        'txtRegNum2
        '
        Me.txtRegNum2.Location = New System.Drawing.Point(66, 40)
        Me.txtRegNum2.Name = "txtRegNum2"
        Me.txtRegNum2.Size = New System.Drawing.Size(80, 20)
        Me.txtRegNum2.TabIndex = 2
        '
        'txtRegNum3
        '
        Me.txtRegNum3.Location = New System.Drawing.Point(154, 40)
        Me.txtRegNum3.Name = "txtRegNum3"
        Me.txtRegNum3.Size = New System.Drawing.Size(50, 20)
        Me.txtRegNum3.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(82, 80)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(163, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'FrmRegister
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(250, 115)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtRegNum3)
        Me.Controls.Add(Me.txtRegNum2)
        Me.Controls.Add(Me.txtRegNum1)
        Me.Controls.Add(Me.lblRegNum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRegister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter Registration Number"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
