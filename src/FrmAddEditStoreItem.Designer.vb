<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmAddEditStoreItem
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

    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents LblDepartment As System.Windows.Forms.Label
    Friend WithEvents lblPackageType As System.Windows.Forms.Label
    Friend WithEvents chkSoldByWeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboDept As System.Windows.Forms.ComboBox
    Friend WithEvents chkUpdateListPrice As System.Windows.Forms.CheckBox
    Friend WithEvents txtUnit As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddEditStoreItem))
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.lblPrice = New System.Windows.Forms.Label
        Me.LblDepartment = New System.Windows.Forms.Label
        Me.lblPackageType = New System.Windows.Forms.Label
        Me.chkSoldByWeight = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboDept = New System.Windows.Forms.ComboBox
        Me.txtUnit = New System.Windows.Forms.TextBox
        Me.chkUpdateListPrice = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(80, 16)
        Me.txtName.MaxLength = 30
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 20)
        Me.txtName.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(40, 16)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'txtPrice
        '
        Me.txtPrice.Location = New System.Drawing.Point(80, 80)
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(80, 20)
        Me.txtPrice.TabIndex = 5
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(8, 80)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(40, 16)
        Me.lblPrice.TabIndex = 4
        Me.lblPrice.Text = "Price:"
        '
        'LblDepartment
        '
        Me.LblDepartment.Location = New System.Drawing.Point(8, 48)
        Me.LblDepartment.Name = "LblDepartment"
        Me.LblDepartment.Size = New System.Drawing.Size(72, 16)
        Me.LblDepartment.TabIndex = 2
        Me.LblDepartment.Text = "Department:"
        '
        'lblPackageType
        '
        Me.lblPackageType.Location = New System.Drawing.Point(8, 112)
        Me.lblPackageType.Name = "lblPackageType"
        Me.lblPackageType.Size = New System.Drawing.Size(40, 16)
        Me.lblPackageType.TabIndex = 6
        Me.lblPackageType.Text = "Unit:"
        '
        'chkSoldByWeight
        '
        Me.chkSoldByWeight.Location = New System.Drawing.Point(8, 144)
        Me.chkSoldByWeight.Name = "chkSoldByWeight"
        Me.chkSoldByWeight.Size = New System.Drawing.Size(104, 24)
        Me.chkSoldByWeight.TabIndex = 8
        Me.chkSoldByWeight.Text = "Sold By Weight"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(80, 206)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 9
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(163, 206)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'cboDept
        '
        Me.cboDept.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDept.Location = New System.Drawing.Point(80, 48)
        Me.cboDept.Name = "cboDept"
        Me.cboDept.Size = New System.Drawing.Size(120, 21)
        Me.cboDept.TabIndex = 3
        '
        'txtUnit
        '
        Me.txtUnit.Location = New System.Drawing.Point(80, 112)
        Me.txtUnit.MaxLength = 15
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(100, 20)
        Me.txtUnit.TabIndex = 7
        '
        'chkUpdateListPrice
        '
        Me.chkUpdateListPrice.AutoSize = True
        Me.chkUpdateListPrice.Checked = True
        Me.chkUpdateListPrice.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUpdateListPrice.Location = New System.Drawing.Point(8, 174)
        Me.chkUpdateListPrice.Name = "chkUpdateListPrice"
        Me.chkUpdateListPrice.Size = New System.Drawing.Size(144, 17)
        Me.chkUpdateListPrice.TabIndex = 11
        Me.chkUpdateListPrice.Text = "Update Current List Price"
        Me.chkUpdateListPrice.UseVisualStyleBackColor = True
        '
        'FrmAddEditStoreItem
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(250, 241)
        Me.Controls.Add(Me.chkUpdateListPrice)
        Me.Controls.Add(Me.txtUnit)
        Me.Controls.Add(Me.LblDepartment)
        Me.Controls.Add(Me.cboDept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkSoldByWeight)
        Me.Controls.Add(Me.lblPackageType)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.txtPrice)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddEditStoreItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Store Item"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
