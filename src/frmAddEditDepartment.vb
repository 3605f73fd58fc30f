' Maintains the store's departments in a list box sorted by name. Add and Edit collect a name
' through a FrmDepartmentName dialog, and Delete asks for confirmation first. Each change goes to
' CStore first. The form then fetches a fresh department collection, sorts it and rebinds the
' list, so the list box mirrors the store rather than being edited in place. After an add or edit,
' SelectDept finds the affected department by ID in the rebuilt list and selects it.
Imports System.Windows.Forms

Public Class FrmAddEditDepartment
    Private objCurrentStore As CStore

    Public Sub New(ByRef objStore As CStore)
        'This call is required by the  Windows Form Designer.
        InitializeComponent()
        objCurrentStore = objStore
        ' Runs after InitializeComponent and after the store is assigned, because it needs both
        ' the list box and the store.
        Call LoadDepartments()
    End Sub


    Private Sub LoadDepartments()
        Dim objDepartments As CDepartmentCollection
        objDepartments = objCurrentStore.objGetDepartments()
        ' Sorting before binding makes the list box show the departments alphabetically.
        objDepartments.SortByName()


        Me.lstDepts.ValueMember = "lngID"
        Me.lstDepts.DisplayMember = "strName"
        Me.lstDepts.DataSource = objDepartments

    End Sub
    Public Sub ShowEditDept(ByVal lngDeptID As Long)

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim frmDeptName As FrmDepartmentName
        Dim lngNewDeptID As Long
        Dim objStoreDepts As New CDepartmentCollection
        Dim strDeptName As String

        ' create a new instance of the department name form
        frmDeptName = New FrmDepartmentName
        If frmDeptName.ShowDialog = Windows.Forms.DialogResult.OK Then
            strDeptName = frmDeptName.txtDepartmentName.Text

            'add the department
            lngNewDeptID = objCurrentStore.AddDepartment(strDeptName, 0)
            'update the form
            Me.lstDepts.DataSource = Nothing
            objStoreDepts = objCurrentStore.objGetDepartments()
            objStoreDepts.SortByName()
            Me.lstDepts.DataSource = objStoreDepts
            Me.lstDepts.ValueMember = "lngID"
            Me.lstDepts.DisplayMember = "strName"

            ' The rebuilt list does not keep the earlier selection, so the new department is found
            ' by the ID the store returned and selected.
            Call SelectDept(lngNewDeptID)

        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here on
        ' both the OK and the cancel path.
        frmDeptName.Dispose()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim frmDeptName As FrmDepartmentName
        Dim objDepartment As CDepartment
        Dim objStoreDepts As CDepartmentCollection
        Dim strName As String

        frmDeptName = New FrmDepartmentName()


        objDepartment = CType(Me.lstDepts.SelectedItem, CDepartment)
        ' SelectedItem is Nothing when the list is empty or nothing is selected. The dialog
        ' created above is disposed before leaving.
        If objDepartment Is Nothing Then
            frmDeptName.Dispose()
            Exit Sub
        End If
        frmDeptName.txtDepartmentName.Text = objDepartment.strName

        If frmDeptName.ShowDialog = Windows.Forms.DialogResult.OK Then
            strName = frmDeptName.txtDepartmentName.Text
            objCurrentStore.UpdateDepartment(objDepartment.lngID, strName)
            Me.lstDepts.DataSource = Nothing
            objStoreDepts = objCurrentStore.objGetDepartments()
            objStoreDepts.SortByName()
            Me.lstDepts.DataSource = objStoreDepts
            Me.lstDepts.ValueMember = "lngID"
            Me.lstDepts.DisplayMember = "strName"

            ' Sorting may move the renamed department, so it is reselected by ID rather than by
            ' its old index.
            Call SelectDept(objDepartment.lngID)

        End If
        frmDeptName.Dispose()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim objDepartment As CDepartment
        Dim objStoreDepts As CDepartmentCollection

        objDepartment = CType(Me.lstDepts.SelectedItem, CDepartment)
        If objDepartment Is Nothing Then
            Exit Sub
        End If

        ' The store is changed only when the user answers OK in the confirmation box.
        If MsgBox("Delete Department?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Confirm Delete") = MsgBoxResult.Ok Then
            objCurrentStore.HideDepartment(objDepartment.lngID)
            Me.lstDepts.DataSource = Nothing
            objStoreDepts = objCurrentStore.objGetDepartments()
            objStoreDepts.SortByName()
            Me.lstDepts.DataSource = objStoreDepts
            Me.lstDepts.ValueMember = "lngID"
            Me.lstDepts.DisplayMember = "strName"
        End If


    End Sub

    Private Sub SelectDept(ByVal lngSelectDeptID As Long)
        Dim i As Integer
        Dim objDepartment As CDepartment

        ' Scans the bound items in order and selects each whose ID matches. An ID that matches no
        ' item leaves the selection as the binding set it. For items with IDs 7, 3 and 9 and an
        ' argument of 3, index 1 is selected.
        For i = 0 To Me.lstDepts.Items.Count - 1
            objDepartment = CType(Me.lstDepts.Items.Item(i), CDepartment)

            If objDepartment.lngID = lngSelectDeptID Then
                Me.lstDepts.SetSelected(i, True)
            End If
        Next
    End Sub

End Class
