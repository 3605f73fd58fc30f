''' <summary>
''' Store > Open: offers the shown stores by name; on OK the caller reads cboStores.SelectedValue,
''' the chosen store's ID.
''' </summary>
Public Class FrmLoadStore

    Public Sub New(ByVal objFileStoreItems As CFileStoreItems2)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim objSavedStores As New CSavedStores(objFileStoreItems)

        Me.cboStores.DisplayMember = "strName"
        Me.cboStores.ValueMember = "lngID"
        Me.cboStores.DataSource = objSavedStores.objGetStores()
    End Sub

End Class
