''' <summary>
''' Report > Statistics: the date range of the report. Both pickers start at the dates of the
''' store's oldest and newest saved lists, or today when the store has none.
''' </summary>
Public Class FrmDateSelection

    Public Sub New(ByVal lngStoreID As Long, ByVal objFileListItems As CFileListItems2, ByVal objFileStoreItems As CFileStoreItems2)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim objSavedLists As New CSavedLists
        ' objGetStoreLists returns the lists sorted by date, oldest first.
        Dim objLists As CListCollection = objSavedLists.objGetStoreLists(lngStoreID, objFileListItems, objFileStoreItems)

        If objLists.Count > 0 Then
            Me.dtpBeginDate.Value = objLists.Item(0).datDate
            Me.dtpEndDate.Value = objLists.Item(objLists.Count - 1).datDate
        Else
            Me.dtpBeginDate.Value = Today
            Me.dtpEndDate.Value = Today
        End If
    End Sub

End Class
