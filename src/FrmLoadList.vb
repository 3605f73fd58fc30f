''' <summary>
''' List > Open: offers the store's saved lists, newest first, by date and name; on OK the caller
''' reads cboLists.SelectedValue, the chosen list's ID.
''' </summary>
Public Class FrmLoadList

    Public Sub New(ByVal objStore As CStore, ByVal objFileListItems As CFileListItems2, ByVal objFileStoreItems As CFileStoreItems2)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim objSavedLists As New CSavedLists
        Dim objLists As CListCollection = objSavedLists.objGetStoreLists(objStore.lngID, objFileListItems, objFileStoreItems)
        objLists.SortByDateDesc()

        Me.cboLists.DisplayMember = "strLongName"
        Me.cboLists.ValueMember = "lngID"
        Me.cboLists.DataSource = objLists
    End Sub

End Class
