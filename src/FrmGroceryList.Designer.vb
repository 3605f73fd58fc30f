Partial Class FrmGroceryList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lvwStoreItems As System.Windows.Forms.ListView
    Friend WithEvents cboDepts As System.Windows.Forms.ComboBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents miContents As System.Windows.Forms.MenuItem
    Friend WithEvents miSeperator2 As System.Windows.Forms.MenuItem
    Friend WithEvents miAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents miQuit As System.Windows.Forms.MenuItem
    Friend WithEvents lblStoreItems As System.Windows.Forms.Label
    Friend WithEvents lblListItems As System.Windows.Forms.Label
    Friend WithEvents txtListName As System.Windows.Forms.TextBox
    Friend WithEvents lblListName As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents btnAddToList As System.Windows.Forms.Button
    Friend WithEvents lvwListItems As System.Windows.Forms.ListView
    Friend WithEvents dtpListDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSubTotal As System.Windows.Forms.Label
    Friend WithEvents txtSubTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblTax As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTax As System.Windows.Forms.TextBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents txtItems As System.Windows.Forms.TextBox
    Friend WithEvents lblTaxRate As System.Windows.Forms.Label
    Friend WithEvents txtTaxRate As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents helpGroceryList As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTipGroceryList As System.Windows.Forms.ToolTip
    Friend WithEvents lblDept As System.Windows.Forms.Label
    Friend WithEvents tbbAddItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbStore As System.Windows.Forms.ToolBar
    Friend WithEvents imglstGroceryList As System.Windows.Forms.ImageList
    Friend WithEvents tbbEditItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbList As System.Windows.Forms.ToolBar
    Friend WithEvents tbbNewList As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDeleteItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbOpenList As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDeleteList As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbIncListItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDecListItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDeleteListItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStore As System.Windows.Forms.MenuItem
    Friend WithEvents miStoreAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents miStoreEditItem As System.Windows.Forms.MenuItem
    Friend WithEvents miStoreDeleteItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuList As System.Windows.Forms.MenuItem
    Friend WithEvents miListNew As System.Windows.Forms.MenuItem
    Friend WithEvents miListOpen As System.Windows.Forms.MenuItem
    Friend WithEvents miListDelete As System.Windows.Forms.MenuItem
    Friend WithEvents miListIncItemQuantity As System.Windows.Forms.MenuItem
    Friend WithEvents miListDecItemQuantity As System.Windows.Forms.MenuItem
    Friend WithEvents miListDeleteItem As System.Windows.Forms.MenuItem
    Friend WithEvents miListPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents miDepartments As System.Windows.Forms.MenuItem
    Friend WithEvents miCut As System.Windows.Forms.MenuItem
    Friend WithEvents miPaste As System.Windows.Forms.MenuItem
    Friend WithEvents miCopy As System.Windows.Forms.MenuItem
    Friend WithEvents tbbSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbPrintList As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbStoreSeparator1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbEditDepts As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lblStoreName As System.Windows.Forms.Label
    Friend WithEvents miStoreOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MiStoreDelete As System.Windows.Forms.MenuItem
    Friend WithEvents txtStoreName As System.Windows.Forms.TextBox
    Friend WithEvents MiStoreNew As System.Windows.Forms.MenuItem
    Friend WithEvents miStoreImport As System.Windows.Forms.MenuItem
    Friend WithEvents miStoreExport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbNewStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbOpenStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbDeleteStore As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbStoreSeparator2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents StoreItemsMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAddItem As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEditItem As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDeleteItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddItemToList As System.Windows.Forms.MenuItem
    Friend WithEvents ListItemsMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuListIncItemQuantity As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListDecItemQuantity As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListDeleteItem As System.Windows.Forms.MenuItem
    Friend WithEvents miUndo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.MenuItem
    Friend WithEvents miStatistics As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents miOptions As System.Windows.Forms.MenuItem
    Friend WithEvents miRegister As System.Windows.Forms.MenuItem
    Friend WithEvents miRegisterEnterNumber As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents miListEditItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListEditItem As System.Windows.Forms.MenuItem
    Friend WithEvents tbbEditListItem As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblStoreShowing As System.Windows.Forms.Label
    Friend WithEvents txtSearchBox As System.Windows.Forms.TextBox
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents btnClearSearch As System.Windows.Forms.Button
    Friend WithEvents miListPrint As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGroceryList))
        Me.lvwStoreItems = New System.Windows.Forms.ListView
        Me.StoreItemsMenu = New System.Windows.Forms.ContextMenu
        Me.mnuAddItemToList = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuAddItem = New System.Windows.Forms.MenuItem
        Me.MnuEditItem = New System.Windows.Forms.MenuItem
        Me.MnuDeleteItem = New System.Windows.Forms.MenuItem
        Me.cboDepts = New System.Windows.Forms.ComboBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.miQuit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.miUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.miCut = New System.Windows.Forms.MenuItem
        Me.miCopy = New System.Windows.Forms.MenuItem
        Me.miPaste = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.miOptions = New System.Windows.Forms.MenuItem
        Me.mnuStore = New System.Windows.Forms.MenuItem
        Me.MiStoreNew = New System.Windows.Forms.MenuItem
        Me.miStoreOpen = New System.Windows.Forms.MenuItem
        Me.MiStoreDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miStoreAddItem = New System.Windows.Forms.MenuItem
        Me.miStoreEditItem = New System.Windows.Forms.MenuItem
        Me.miStoreDeleteItem = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.miDepartments = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.miStoreImport = New System.Windows.Forms.MenuItem
        Me.miStoreExport = New System.Windows.Forms.MenuItem
        Me.mnuList = New System.Windows.Forms.MenuItem
        Me.miListNew = New System.Windows.Forms.MenuItem
        Me.miListOpen = New System.Windows.Forms.MenuItem
        Me.miListDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.miListPrint = New System.Windows.Forms.MenuItem
        Me.miListPrintPreview = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.miListEditItem = New System.Windows.Forms.MenuItem
        Me.miListIncItemQuantity = New System.Windows.Forms.MenuItem
        Me.miListDecItemQuantity = New System.Windows.Forms.MenuItem
        Me.miListDeleteItem = New System.Windows.Forms.MenuItem
        Me.mnuReport = New System.Windows.Forms.MenuItem
        Me.miStatistics = New System.Windows.Forms.MenuItem
        Me.mnuRegister = New System.Windows.Forms.MenuItem
        Me.miRegisterEnterNumber = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.miContents = New System.Windows.Forms.MenuItem
        Me.miSeperator2 = New System.Windows.Forms.MenuItem
        Me.miAbout = New System.Windows.Forms.MenuItem
        Me.miRegister = New System.Windows.Forms.MenuItem
        Me.lvwListItems = New System.Windows.Forms.ListView
        Me.ListItemsMenu = New System.Windows.Forms.ContextMenu
        Me.mnuListEditItem = New System.Windows.Forms.MenuItem
        Me.mnuListIncItemQuantity = New System.Windows.Forms.MenuItem
        Me.mnuListDecItemQuantity = New System.Windows.Forms.MenuItem
        Me.mnuListDeleteItem = New System.Windows.Forms.MenuItem
        Me.lblStoreItems = New System.Windows.Forms.Label
        Me.lblListItems = New System.Windows.Forms.Label
        Me.txtListName = New System.Windows.Forms.TextBox
        Me.dtpListDate = New System.Windows.Forms.DateTimePicker
        Me.lblListName = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.btnAddToList = New System.Windows.Forms.Button
        Me.lblSubTotal = New System.Windows.Forms.Label
        Me.txtSubTotal = New System.Windows.Forms.TextBox
        Me.lblTax = New System.Windows.Forms.Label
        Me.lblTotal = New System.Windows.Forms.Label
        Me.txtTax = New System.Windows.Forms.TextBox
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.lblItems = New System.Windows.Forms.Label
        Me.txtItems = New System.Windows.Forms.TextBox
        Me.lblTaxRate = New System.Windows.Forms.Label
        Me.txtTaxRate = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnClearSearch = New System.Windows.Forms.Button
        Me.txtSearchBox = New System.Windows.Forms.TextBox
        Me.lblSearch = New System.Windows.Forms.Label
        Me.lblStoreShowing = New System.Windows.Forms.Label
        Me.txtStoreName = New System.Windows.Forms.TextBox
        Me.lblStoreName = New System.Windows.Forms.Label
        Me.lblDept = New System.Windows.Forms.Label
        Me.tbStore = New System.Windows.Forms.ToolBar
        Me.tbbNewStore = New System.Windows.Forms.ToolBarButton
        Me.tbbOpenStore = New System.Windows.Forms.ToolBarButton
        Me.tbbDeleteStore = New System.Windows.Forms.ToolBarButton
        Me.tbbStoreSeparator2 = New System.Windows.Forms.ToolBarButton
        Me.tbbAddItem = New System.Windows.Forms.ToolBarButton
        Me.tbbEditItem = New System.Windows.Forms.ToolBarButton
        Me.tbbDeleteItem = New System.Windows.Forms.ToolBarButton
        Me.tbbStoreSeparator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbEditDepts = New System.Windows.Forms.ToolBarButton
        Me.imglstGroceryList = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.tbList = New System.Windows.Forms.ToolBar
        Me.tbbNewList = New System.Windows.Forms.ToolBarButton
        Me.tbbOpenList = New System.Windows.Forms.ToolBarButton
        Me.tbbDeleteList = New System.Windows.Forms.ToolBarButton
        Me.tbbSeparator1 = New System.Windows.Forms.ToolBarButton
        Me.tbbPrintList = New System.Windows.Forms.ToolBarButton
        Me.tbbSeparator2 = New System.Windows.Forms.ToolBarButton
        Me.tbbEditListItem = New System.Windows.Forms.ToolBarButton
        Me.tbbIncListItem = New System.Windows.Forms.ToolBarButton
        Me.tbbDecListItem = New System.Windows.Forms.ToolBarButton
        Me.tbbDeleteListItem = New System.Windows.Forms.ToolBarButton
        Me.helpGroceryList = New System.Windows.Forms.HelpProvider
        Me.ToolTipGroceryList = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvwStoreItems
        '
        Me.lvwStoreItems.AllowColumnReorder = True
        Me.lvwStoreItems.ContextMenu = Me.StoreItemsMenu
        Me.helpGroceryList.SetHelpKeyword(Me.lvwStoreItems, "")
        Me.helpGroceryList.SetHelpString(Me.lvwStoreItems, "")
        Me.lvwStoreItems.Location = New System.Drawing.Point(11, 142)
        Me.lvwStoreItems.Name = "lvwStoreItems"
        Me.helpGroceryList.SetShowHelp(Me.lvwStoreItems, True)
        Me.lvwStoreItems.Size = New System.Drawing.Size(293, 327)
        Me.lvwStoreItems.TabIndex = 2
        Me.lvwStoreItems.UseCompatibleStateImageBehavior = False
        '
        'StoreItemsMenu
        '
        Me.StoreItemsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddItemToList, Me.MenuItem6, Me.mnuAddItem, Me.MnuEditItem, Me.MnuDeleteItem})
        '
        'mnuAddItemToList
        '
        Me.mnuAddItemToList.Index = 0
        Me.mnuAddItemToList.Text = "Add to List"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "-"
        '
        'mnuAddItem
        '
        Me.mnuAddItem.Index = 2
        Me.mnuAddItem.Text = "Add Item"
        '
        'MnuEditItem
        '
        Me.MnuEditItem.Index = 3
        Me.MnuEditItem.Text = "Edit Item"
        '
        'MnuDeleteItem
        '
        Me.MnuDeleteItem.Index = 4
        Me.MnuDeleteItem.Text = "Delete Item"
        '
        'cboDepts
        '
        Me.cboDepts.AccessibleDescription = ""
        Me.cboDepts.AccessibleName = ""
        Me.cboDepts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepts.Location = New System.Drawing.Point(80, 72)
        Me.cboDepts.MaxDropDownItems = 12
        Me.cboDepts.Name = "cboDepts"
        Me.cboDepts.Size = New System.Drawing.Size(176, 21)
        Me.cboDepts.TabIndex = 2
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuStore, Me.mnuList, Me.mnuReport, Me.mnuRegister, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miQuit})
        Me.mnuFile.Text = "&File"
        '
        'miQuit
        '
        Me.miQuit.Index = 0
        Me.miQuit.Text = "Quit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miUndo, Me.MenuItem9, Me.miCut, Me.miCopy, Me.miPaste, Me.MenuItem8, Me.miOptions})
        Me.mnuEdit.Text = "&Edit"
        '
        'miUndo
        '
        Me.miUndo.Index = 0
        Me.miUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.miUndo.Text = "Undo"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'miCut
        '
        Me.miCut.Enabled = False
        Me.miCut.Index = 2
        Me.miCut.Text = "Cut"
        '
        'miCopy
        '
        Me.miCopy.Enabled = False
        Me.miCopy.Index = 3
        Me.miCopy.Text = "Copy"
        '
        'miPaste
        '
        Me.miPaste.Enabled = False
        Me.miPaste.Index = 4
        Me.miPaste.Text = "Paste"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 5
        Me.MenuItem8.Text = "-"
        '
        'miOptions
        '
        Me.miOptions.Index = 6
        Me.miOptions.Text = "Options..."
        '
        'mnuStore
        '
        Me.mnuStore.Index = 2
        Me.mnuStore.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MiStoreNew, Me.miStoreOpen, Me.MiStoreDelete, Me.MenuItem2, Me.miStoreAddItem, Me.miStoreEditItem, Me.miStoreDeleteItem, Me.MenuItem16, Me.miDepartments, Me.MenuItem1, Me.miStoreImport, Me.miStoreExport})
        Me.mnuStore.Text = "&Store"
        '
        'MiStoreNew
        '
        Me.MiStoreNew.Index = 0
        Me.MiStoreNew.Text = "New"
        '
        'miStoreOpen
        '
        Me.miStoreOpen.Index = 1
        Me.miStoreOpen.Text = "Open..."
        '
        'MiStoreDelete
        '
        Me.MiStoreDelete.Index = 2
        Me.MiStoreDelete.Text = "Delete"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'miStoreAddItem
        '
        Me.miStoreAddItem.Index = 4
        Me.miStoreAddItem.Text = "Add Item"
        '
        'miStoreEditItem
        '
        Me.miStoreEditItem.Index = 5
        Me.miStoreEditItem.Text = "Edit Item"
        '
        'miStoreDeleteItem
        '
        Me.miStoreDeleteItem.Index = 6
        Me.miStoreDeleteItem.Text = "Delete Item"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 7
        Me.MenuItem16.Text = "-"
        '
        'miDepartments
        '
        Me.miDepartments.Index = 8
        Me.miDepartments.Text = "Edit Departments..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'miStoreImport
        '
        Me.miStoreImport.Index = 10
        Me.miStoreImport.Text = "Import/Update ..."
        '
        'miStoreExport
        '
        Me.miStoreExport.Index = 11
        Me.miStoreExport.Text = "Export ..."
        '
        'mnuList
        '
        Me.mnuList.Index = 3
        Me.mnuList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miListNew, Me.miListOpen, Me.miListDelete, Me.MenuItem14, Me.miListPrint, Me.miListPrintPreview, Me.MenuItem10, Me.miListEditItem, Me.miListIncItemQuantity, Me.miListDecItemQuantity, Me.miListDeleteItem})
        Me.mnuList.Text = "&List"
        '
        'miListNew
        '
        Me.miListNew.Index = 0
        Me.miListNew.Text = "New"
        '
        'miListOpen
        '
        Me.miListOpen.Index = 1
        Me.miListOpen.Text = "Open..."
        '
        'miListDelete
        '
        Me.miListDelete.Index = 2
        Me.miListDelete.Text = "Delete"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 3
        Me.MenuItem14.Text = "-"
        '
        'miListPrint
        '
        Me.miListPrint.Index = 4
        Me.miListPrint.Text = "Print..."
        '
        'miListPrintPreview
        '
        Me.miListPrintPreview.Index = 5
        Me.miListPrintPreview.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.miListPrintPreview.Text = "&Print Preview..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "-"
        '
        'miListEditItem
        '
        Me.miListEditItem.Index = 7
        Me.miListEditItem.Text = "Edit Item"
        '
        'miListIncItemQuantity
        '
        Me.miListIncItemQuantity.Index = 8
        Me.miListIncItemQuantity.Text = "Increase Item Quantity"
        '
        'miListDecItemQuantity
        '
        Me.miListDecItemQuantity.Index = 9
        Me.miListDecItemQuantity.Text = "Decrease Item Quantity"
        '
        'miListDeleteItem
        '
        Me.miListDeleteItem.Index = 10
        Me.miListDeleteItem.Text = "Delete Item"
        '
        'mnuReport
        '
        Me.mnuReport.Index = 4
        Me.mnuReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miStatistics})
        Me.mnuReport.Text = "Report"
        '
        'miStatistics
        '
        Me.miStatistics.Index = 0
        Me.miStatistics.Text = "Statistics"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 5
        Me.mnuRegister.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRegisterEnterNumber})
        Me.mnuRegister.Text = "Register"
        '
        'miRegisterEnterNumber
        '
        Me.miRegisterEnterNumber.Index = 0
        Me.miRegisterEnterNumber.Text = "Enter Registration Number..."
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 6
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miContents, Me.miSeperator2, Me.miAbout, Me.miRegister})
        Me.mnuHelp.Text = "&Help"
        '
        'miContents
        '
        Me.miContents.Index = 0
        Me.miContents.Text = "Help Topics"
        '
        'miSeperator2
        '
        Me.miSeperator2.Index = 1
        Me.miSeperator2.Text = "-"
        '
        'miAbout
        '
        Me.miAbout.Index = 2
        Me.miAbout.Text = "About Grocery List Organizer..."
        '
        'miRegister
        '
        Me.miRegister.Index = 3
        Me.miRegister.Text = "Enter Registration Number..."
        '
        'lvwListItems
        '
        Me.lvwListItems.AllowColumnReorder = True
        Me.lvwListItems.ContextMenu = Me.ListItemsMenu
        Me.lvwListItems.Location = New System.Drawing.Point(3, 122)
        Me.lvwListItems.Name = "lvwListItems"
        Me.lvwListItems.Size = New System.Drawing.Size(364, 286)
        Me.lvwListItems.TabIndex = 6
        Me.lvwListItems.UseCompatibleStateImageBehavior = False
        '
        'ListItemsMenu
        '
        Me.ListItemsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuListEditItem, Me.mnuListIncItemQuantity, Me.mnuListDecItemQuantity, Me.mnuListDeleteItem})
        '
        'mnuListEditItem
        '
        Me.mnuListEditItem.Index = 0
        Me.mnuListEditItem.Text = "Edit Item"
        '
        'mnuListIncItemQuantity
        '
        Me.mnuListIncItemQuantity.Index = 1
        Me.mnuListIncItemQuantity.Text = "Increase Item Quantity"
        '
        'mnuListDecItemQuantity
        '
        Me.mnuListDecItemQuantity.Index = 2
        Me.mnuListDecItemQuantity.Text = "Decreast Item Quantity"
        '
        'mnuListDeleteItem
        '
        Me.mnuListDeleteItem.Index = 3
        Me.mnuListDeleteItem.Text = "Delete Item"
        '
        'lblStoreItems
        '
        Me.lblStoreItems.BackColor = System.Drawing.SystemColors.Control
        Me.lblStoreItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStoreItems.Location = New System.Drawing.Point(16, 8)
        Me.lblStoreItems.Name = "lblStoreItems"
        Me.lblStoreItems.Size = New System.Drawing.Size(32, 16)
        Me.lblStoreItems.TabIndex = 1
        Me.lblStoreItems.Text = "Store"
        '
        'lblListItems
        '
        Me.lblListItems.BackColor = System.Drawing.SystemColors.Control
        Me.lblListItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListItems.Location = New System.Drawing.Point(432, 8)
        Me.lblListItems.Name = "lblListItems"
        Me.lblListItems.Size = New System.Drawing.Size(72, 16)
        Me.lblListItems.TabIndex = 5
        Me.lblListItems.Text = "Grocery List"
        '
        'txtListName
        '
        Me.txtListName.Location = New System.Drawing.Point(64, 48)
        Me.txtListName.MaxLength = 30
        Me.txtListName.Name = "txtListName"
        Me.txtListName.Size = New System.Drawing.Size(160, 20)
        Me.txtListName.TabIndex = 2
        '
        'dtpListDate
        '
        Me.dtpListDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpListDate.Location = New System.Drawing.Point(64, 72)
        Me.dtpListDate.Name = "dtpListDate"
        Me.dtpListDate.Size = New System.Drawing.Size(160, 20)
        Me.dtpListDate.TabIndex = 4
        '
        'lblListName
        '
        Me.lblListName.Location = New System.Drawing.Point(8, 48)
        Me.lblListName.Name = "lblListName"
        Me.lblListName.Size = New System.Drawing.Size(40, 16)
        Me.lblListName.TabIndex = 1
        Me.lblListName.Text = "Name:"
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(8, 72)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(32, 16)
        Me.lblDate.TabIndex = 3
        Me.lblDate.Text = "Date:"
        '
        'btnAddToList
        '
        Me.btnAddToList.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddToList.Location = New System.Drawing.Point(329, 230)
        Me.btnAddToList.Name = "btnAddToList"
        Me.btnAddToList.Size = New System.Drawing.Size(56, 23)
        Me.btnAddToList.TabIndex = 3
        Me.btnAddToList.Text = "-->"
        Me.ToolTipGroceryList.SetToolTip(Me.btnAddToList, "Add to Grocery List")
        Me.btnAddToList.UseVisualStyleBackColor = False
        '
        'lblSubTotal
        '
        Me.lblSubTotal.BackColor = System.Drawing.SystemColors.Control
        Me.lblSubTotal.Location = New System.Drawing.Point(231, 414)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(56, 23)
        Me.lblSubTotal.TabIndex = 9
        Me.lblSubTotal.Text = "SubTotal:"
        Me.lblSubTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSubTotal
        '
        Me.txtSubTotal.Location = New System.Drawing.Point(287, 414)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.txtSubTotal.ReadOnly = True
        Me.txtSubTotal.Size = New System.Drawing.Size(56, 20)
        Me.txtSubTotal.TabIndex = 10
        Me.txtSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTax
        '
        Me.lblTax.BackColor = System.Drawing.SystemColors.Control
        Me.lblTax.Location = New System.Drawing.Point(231, 438)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(56, 23)
        Me.lblTax.TabIndex = 11
        Me.lblTax.Text = "Tax:"
        Me.lblTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotal.Location = New System.Drawing.Point(231, 462)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(56, 23)
        Me.lblTotal.TabIndex = 13
        Me.lblTotal.Text = "Total:"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTax
        '
        Me.txtTax.Location = New System.Drawing.Point(287, 438)
        Me.txtTax.Name = "txtTax"
        Me.txtTax.ReadOnly = True
        Me.txtTax.Size = New System.Drawing.Size(56, 20)
        Me.txtTax.TabIndex = 12
        Me.txtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(287, 462)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(56, 20)
        Me.txtTotal.TabIndex = 14
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblItems
        '
        Me.lblItems.BackColor = System.Drawing.SystemColors.Control
        Me.lblItems.Location = New System.Drawing.Point(16, 414)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(40, 23)
        Me.lblItems.TabIndex = 7
        Me.lblItems.Text = "Items:"
        Me.lblItems.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtItems
        '
        Me.txtItems.Location = New System.Drawing.Point(56, 414)
        Me.txtItems.Name = "txtItems"
        Me.txtItems.ReadOnly = True
        Me.txtItems.Size = New System.Drawing.Size(56, 20)
        Me.txtItems.TabIndex = 8
        '
        'lblTaxRate
        '
        Me.lblTaxRate.Location = New System.Drawing.Point(8, 96)
        Me.lblTaxRate.Name = "lblTaxRate"
        Me.lblTaxRate.Size = New System.Drawing.Size(56, 16)
        Me.lblTaxRate.TabIndex = 5
        Me.lblTaxRate.Text = "Tax Rate:"
        '
        'txtTaxRate
        '
        Me.txtTaxRate.Location = New System.Drawing.Point(64, 96)
        Me.txtTaxRate.Name = "txtTaxRate"
        Me.txtTaxRate.Size = New System.Drawing.Size(48, 20)
        Me.txtTaxRate.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.btnClearSearch)
        Me.GroupBox1.Controls.Add(Me.txtSearchBox)
        Me.GroupBox1.Controls.Add(Me.lblSearch)
        Me.GroupBox1.Controls.Add(Me.lblStoreShowing)
        Me.GroupBox1.Controls.Add(Me.txtStoreName)
        Me.GroupBox1.Controls.Add(Me.lblStoreName)
        Me.GroupBox1.Controls.Add(Me.lblDept)
        Me.GroupBox1.Controls.Add(Me.cboDepts)
        Me.GroupBox1.Controls.Add(Me.tbStore)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(299, 493)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnClearSearch
        '
        Me.btnClearSearch.Location = New System.Drawing.Point(215, 96)
        Me.btnClearSearch.Name = "btnClearSearch"
        Me.btnClearSearch.Size = New System.Drawing.Size(41, 23)
        Me.btnClearSearch.TabIndex = 9
        Me.btnClearSearch.TabStop = False
        Me.btnClearSearch.Text = "Clear"
        Me.btnClearSearch.UseVisualStyleBackColor = True
        '
        'txtSearchBox
        '
        Me.txtSearchBox.Location = New System.Drawing.Point(80, 97)
        Me.txtSearchBox.Name = "txtSearchBox"
        Me.txtSearchBox.Size = New System.Drawing.Size(129, 20)
        Me.txtSearchBox.TabIndex = 7
        Me.ToolTipGroceryList.SetToolTip(Me.txtSearchBox, "Begin typing to search. Press the down arrow to select item.")
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(8, 98)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(44, 13)
        Me.lblSearch.TabIndex = 6
        Me.lblSearch.Text = "Search:"
        '
        'lblStoreShowing
        '
        Me.lblStoreShowing.Location = New System.Drawing.Point(3, 465)
        Me.lblStoreShowing.Name = "lblStoreShowing"
        Me.lblStoreShowing.Size = New System.Drawing.Size(293, 17)
        Me.lblStoreShowing.TabIndex = 5
        Me.lblStoreShowing.Text = "Showing 0 of 0 items"
        Me.lblStoreShowing.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtStoreName
        '
        Me.txtStoreName.Location = New System.Drawing.Point(80, 48)
        Me.txtStoreName.MaxLength = 30
        Me.txtStoreName.Name = "txtStoreName"
        Me.txtStoreName.Size = New System.Drawing.Size(176, 20)
        Me.txtStoreName.TabIndex = 4
        '
        'lblStoreName
        '
        Me.lblStoreName.Location = New System.Drawing.Point(8, 48)
        Me.lblStoreName.Name = "lblStoreName"
        Me.lblStoreName.Size = New System.Drawing.Size(40, 16)
        Me.lblStoreName.TabIndex = 3
        Me.lblStoreName.Text = "Name:"
        '
        'lblDept
        '
        Me.lblDept.Location = New System.Drawing.Point(8, 73)
        Me.lblDept.Name = "lblDept"
        Me.lblDept.Size = New System.Drawing.Size(72, 16)
        Me.lblDept.TabIndex = 1
        Me.lblDept.Text = "Department:"
        '
        'tbStore
        '
        Me.tbStore.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNewStore, Me.tbbOpenStore, Me.tbbDeleteStore, Me.tbbStoreSeparator2, Me.tbbAddItem, Me.tbbEditItem, Me.tbbDeleteItem, Me.tbbStoreSeparator1, Me.tbbEditDepts})
        Me.tbStore.Cursor = System.Windows.Forms.Cursors.Default
        Me.tbStore.Divider = False
        Me.tbStore.DropDownArrows = True
        Me.tbStore.ImageList = Me.imglstGroceryList
        Me.tbStore.Location = New System.Drawing.Point(3, 16)
        Me.tbStore.Name = "tbStore"
        Me.tbStore.ShowToolTips = True
        Me.tbStore.Size = New System.Drawing.Size(293, 26)
        Me.tbStore.TabIndex = 0
        '
        'tbbNewStore
        '
        Me.tbbNewStore.ImageIndex = 1
        Me.tbbNewStore.Name = "tbbNewStore"
        Me.tbbNewStore.ToolTipText = "New Store"
        '
        'tbbOpenStore
        '
        Me.tbbOpenStore.ImageIndex = 17
        Me.tbbOpenStore.Name = "tbbOpenStore"
        Me.tbbOpenStore.ToolTipText = "Open Store"
        '
        'tbbDeleteStore
        '
        Me.tbbDeleteStore.ImageIndex = 18
        Me.tbbDeleteStore.Name = "tbbDeleteStore"
        Me.tbbDeleteStore.ToolTipText = "Delete Store"
        '
        'tbbStoreSeparator2
        '
        Me.tbbStoreSeparator2.Name = "tbbStoreSeparator2"
        Me.tbbStoreSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbAddItem
        '
        Me.tbbAddItem.ImageIndex = 10
        Me.tbbAddItem.Name = "tbbAddItem"
        Me.tbbAddItem.ToolTipText = "Add Item"
        '
        'tbbEditItem
        '
        Me.tbbEditItem.ImageIndex = 11
        Me.tbbEditItem.Name = "tbbEditItem"
        Me.tbbEditItem.ToolTipText = "Edit Item"
        '
        'tbbDeleteItem
        '
        Me.tbbDeleteItem.ImageIndex = 12
        Me.tbbDeleteItem.Name = "tbbDeleteItem"
        Me.tbbDeleteItem.ToolTipText = "Delete Item"
        '
        'tbbStoreSeparator1
        '
        Me.tbbStoreSeparator1.Name = "tbbStoreSeparator1"
        Me.tbbStoreSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEditDepts
        '
        Me.tbbEditDepts.ImageIndex = 9
        Me.tbbEditDepts.Name = "tbbEditDepts"
        Me.tbbEditDepts.ToolTipText = "Edit Departments"
        '
        'imglstGroceryList
        '
        Me.imglstGroceryList.ImageStream = CType(resources.GetObject("imglstGroceryList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstGroceryList.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstGroceryList.Images.SetKeyName(0, "")
        Me.imglstGroceryList.Images.SetKeyName(1, "StoreNew.gif")
        Me.imglstGroceryList.Images.SetKeyName(2, "")
        Me.imglstGroceryList.Images.SetKeyName(3, "")
        Me.imglstGroceryList.Images.SetKeyName(4, "OpenFileA.gif")
        Me.imglstGroceryList.Images.SetKeyName(5, "")
        Me.imglstGroceryList.Images.SetKeyName(6, "")
        Me.imglstGroceryList.Images.SetKeyName(7, "")
        Me.imglstGroceryList.Images.SetKeyName(8, "Printer.gif")
        Me.imglstGroceryList.Images.SetKeyName(9, "Departmenta.gif")
        Me.imglstGroceryList.Images.SetKeyName(10, "StoreItemNew2.gif")
        Me.imglstGroceryList.Images.SetKeyName(11, "StoreItemEdit2.gif")
        Me.imglstGroceryList.Images.SetKeyName(12, "StoreItemDelete2.gif")
        Me.imglstGroceryList.Images.SetKeyName(13, "")
        Me.imglstGroceryList.Images.SetKeyName(14, "")
        Me.imglstGroceryList.Images.SetKeyName(15, "Plusa.gif")
        Me.imglstGroceryList.Images.SetKeyName(16, "Minusa.gif")
        Me.imglstGroceryList.Images.SetKeyName(17, "OpenFileA.gif")
        Me.imglstGroceryList.Images.SetKeyName(18, "TrashCanB.gif")
        Me.imglstGroceryList.Images.SetKeyName(19, "")
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.txtItems)
        Me.GroupBox2.Controls.Add(Me.tbList)
        Me.GroupBox2.Controls.Add(Me.lblItems)
        Me.GroupBox2.Controls.Add(Me.dtpListDate)
        Me.GroupBox2.Controls.Add(Me.txtTotal)
        Me.GroupBox2.Controls.Add(Me.txtTax)
        Me.GroupBox2.Controls.Add(Me.lblDate)
        Me.GroupBox2.Controls.Add(Me.lblTotal)
        Me.GroupBox2.Controls.Add(Me.lblListName)
        Me.GroupBox2.Controls.Add(Me.lblTax)
        Me.GroupBox2.Controls.Add(Me.txtListName)
        Me.GroupBox2.Controls.Add(Me.txtSubTotal)
        Me.GroupBox2.Controls.Add(Me.txtTaxRate)
        Me.GroupBox2.Controls.Add(Me.lblSubTotal)
        Me.GroupBox2.Controls.Add(Me.lblTaxRate)
        Me.GroupBox2.Controls.Add(Me.lvwListItems)
        Me.GroupBox2.Location = New System.Drawing.Point(406, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(370, 493)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'tbList
        '
        Me.tbList.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNewList, Me.tbbOpenList, Me.tbbDeleteList, Me.tbbSeparator1, Me.tbbPrintList, Me.tbbSeparator2, Me.tbbEditListItem, Me.tbbIncListItem, Me.tbbDecListItem, Me.tbbDeleteListItem})
        Me.tbList.Divider = False
        Me.tbList.DropDownArrows = True
        Me.tbList.ImageList = Me.imglstGroceryList
        Me.tbList.Location = New System.Drawing.Point(3, 16)
        Me.tbList.Name = "tbList"
        Me.tbList.ShowToolTips = True
        Me.tbList.Size = New System.Drawing.Size(364, 26)
        Me.tbList.TabIndex = 0
        '
        'tbbNewList
        '
        Me.tbbNewList.ImageIndex = 1
        Me.tbbNewList.Name = "tbbNewList"
        Me.tbbNewList.ToolTipText = "New List"
        '
        'tbbOpenList
        '
        Me.tbbOpenList.ImageIndex = 17
        Me.tbbOpenList.Name = "tbbOpenList"
        Me.tbbOpenList.ToolTipText = "Open List"
        '
        'tbbDeleteList
        '
        Me.tbbDeleteList.ImageIndex = 18
        Me.tbbDeleteList.Name = "tbbDeleteList"
        Me.tbbDeleteList.ToolTipText = "Delete List"
        '
        'tbbSeparator1
        '
        Me.tbbSeparator1.Name = "tbbSeparator1"
        Me.tbbSeparator1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbPrintList
        '
        Me.tbbPrintList.ImageIndex = 8
        Me.tbbPrintList.Name = "tbbPrintList"
        Me.tbbPrintList.ToolTipText = "Print Preview"
        '
        'tbbSeparator2
        '
        Me.tbbSeparator2.Name = "tbbSeparator2"
        Me.tbbSeparator2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbbEditListItem
        '
        Me.tbbEditListItem.ImageIndex = 11
        Me.tbbEditListItem.Name = "tbbEditListItem"
        '
        'tbbIncListItem
        '
        Me.tbbIncListItem.ImageIndex = 15
        Me.tbbIncListItem.Name = "tbbIncListItem"
        Me.tbbIncListItem.ToolTipText = "Increase Item Quantity"
        '
        'tbbDecListItem
        '
        Me.tbbDecListItem.ImageIndex = 16
        Me.tbbDecListItem.Name = "tbbDecListItem"
        Me.tbbDecListItem.ToolTipText = "Decrease Item Quantity"
        '
        'tbbDeleteListItem
        '
        Me.tbbDeleteListItem.ImageIndex = 12
        Me.tbbDeleteListItem.Name = "tbbDeleteListItem"
        Me.tbbDeleteListItem.ToolTipText = "Delete Item"
        '
        'helpGroceryList
        '
        Me.helpGroceryList.HelpNamespace = "GroceryList.chm"
        '
        'ToolTipGroceryList
        '
        Me.ToolTipGroceryList.AutomaticDelay = 200
        '
        'FrmGroceryList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(784, 522)
        Me.Controls.Add(Me.btnAddToList)
        Me.Controls.Add(Me.lblListItems)
        Me.Controls.Add(Me.lblStoreItems)
        Me.Controls.Add(Me.lvwStoreItems)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.helpGroceryList.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmGroceryList"
        Me.helpGroceryList.SetShowHelp(Me, True)
        Me.Text = "Grocery List Organizer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
