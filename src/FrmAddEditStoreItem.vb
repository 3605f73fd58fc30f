''' <summary>
''' Edits or creates one store item through the CStore passed to the constructor. The caller picks
''' LoadStoreItem to fill the controls from an existing item, or LoadNewStoreItem to start blank. It
''' then shows the form modally and, after an OK result, calls SaveStoreItem or lngAddStoreItem to
''' write the control values back to the store. LoadStoreItem records the item ID that SaveStoreItem
''' later updates, so both calls must use the same instance, in that order. The OK button closes the
''' dialog only once the price text is numeric, and the later CDec conversion depends on that.
''' </summary>
Public Class FrmAddEditStoreItem
    'state information
    Dim m_lngItemID As Long

    'cache
    Dim objCurrentStore As CStore

    ''' <summary>
    ''' Keeps the caller's store, so the load, save and add methods all read from and write to that
    ''' one object.
    ''' </summary>
    Public Sub New(ByRef objStore As CStore)

        'This call is required by the  Windows Form Designer.
        InitializeComponent()

        'set the object cache
        objCurrentStore = objStore
    End Sub
    Public Sub LoadStoreItem(ByVal lngStoreItemID As Long)
        Dim strName As String = String.Empty
        Dim decPrice As Decimal
        Dim lngDepartmentID As Long
        Dim strUnit As String = String.Empty
        Dim blnSoldByWeight As Boolean
        Dim objDepartments As CDepartmentCollection

        m_lngItemID = lngStoreItemID

        objCurrentStore.GetItem(lngStoreItemID, strName, decPrice, lngDepartmentID, strUnit, blnSoldByWeight)

        Me.txtName.Text = strName
        ' The price is shown in the current culture's currency format. SaveStoreItem and
        ' lngAddStoreItem turn this text back into a Decimal with CDec.
        Me.txtPrice.Text = Format(decPrice, "Currency")
        Me.chkSoldByWeight.Checked = blnSoldByWeight
        Me.txtUnit.Text = strUnit

        objDepartments = objCurrentStore.objGetDepartments

        Me.cboDept.DisplayMember = "strName"
        Me.cboDept.ValueMember = "lngID"
        Me.cboDept.DataSource = objDepartments
        ' SelectedValue is set after DataSource because the combo box matches it against the lngID
        ' values of the bound departments.
        Me.cboDept.SelectedValue = lngDepartmentID
    End Sub
    Public Sub LoadNewStoreItem()
        Dim objDepartments As CDepartmentCollection

        Me.txtName.Text = ""
        Me.txtPrice.Text = Format(0, "Currency")
        Me.chkSoldByWeight.Checked = False
        Me.txtUnit.Text = ""

        objDepartments = objCurrentStore.objGetDepartments

        Me.cboDept.DisplayMember = "strName"
        Me.cboDept.ValueMember = "lngID"
        ' No SelectedValue is set here, so the combo box starts on whichever department the
        ' binding selects first.
        Me.cboDept.DataSource = objDepartments

    End Sub

    Public Sub SaveStoreItem()
        Dim strName As String
        Dim decPrice As Decimal
        Dim lngDepartmentID As Long
        Dim strUnit As String
        Dim blnSoldByWeight As Boolean

        strName = Me.txtName.Text
        ' CDec assumes the text has passed the IsNumeric check in btnOk_Click; text that is not
        ' numeric makes it throw.
        decPrice = CDec(Me.txtPrice.Text)
        lngDepartmentID = CLng(Me.cboDept.SelectedValue)
        strUnit = Me.txtUnit.Text
        blnSoldByWeight = Me.chkSoldByWeight.Checked

        objCurrentStore.UpdateItem(m_lngItemID, strName, decPrice, lngDepartmentID, strUnit, blnSoldByWeight)
    End Sub

    Public Function lngAddStoreItem() As Long
        Dim lngNewItemID As Long
        Dim strName As String
        Dim decPrice As Decimal
        Dim lngDepartmentID As Long
        Dim strUnit As String
        Dim blnSoldByWeight As Boolean

        strName = Me.txtName.Text
        decPrice = CDec(Me.txtPrice.Text)
        lngDepartmentID = CLng(Me.cboDept.SelectedValue)
        strUnit = Me.txtUnit.Text
        blnSoldByWeight = Me.chkSoldByWeight.Checked

        lngNewItemID = objCurrentStore.AddItem(strName, decPrice, lngDepartmentID, strUnit, blnSoldByWeight)

        Return lngNewItemID
    End Function
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        'the price needs to be numeric
        If IsNumeric(Me.txtPrice.Text) Then
            ' Setting DialogResult closes the modal form and returns OK to ShowDialog. Otherwise
            ' the form stays open so the price can be corrected.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("The price is not a valid amount")
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        ' A comma keystroke is marked handled, so it never reaches the text box; txtUnit_KeyPress
        ' does the same for the unit.
        If CStr(e.KeyChar) = "," Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUnit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnit.KeyPress
        If CStr(e.KeyChar) = "," Then
            e.Handled = True
        End If

    End Sub
End Class
