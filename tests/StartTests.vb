''' <summary>
''' Jobs 1 and 2: the first start on an empty Data folder, File > Quit, and the next start.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_FirstStartCreatesStoreDepartmentAndList_QuitThenStartReopensThem()
        ' ResetData leaves only empty item files, so this start finds no store, department or list
        ' and must create each one.
        ResetData()
        g_blnIsDemo = True

        Dim window As FrmGroceryList = OpenMainWindow()
        OnUi(Sub()
                 Assert.Equal("New Store", window.txtStoreName.Text)
                 Assert.Equal("New List", window.txtListName.Text)
                 Assert.Equal(" All", CType(window.cboDepts.Items(0), CDepartment).strName)
                 Assert.Equal("New Department", CType(window.cboDepts.Items(1), CDepartment).strName)
                 Assert.True(g_blnIsDemo)
                 ' Quit runs FormClosing, which closes the item files.
                 window.Close()
             End Sub)
        ' Opening StoreItems.txt with FileShare.None throws if anything still holds it open, so
        ' this checks that closing the window released the file.
        Using exclusive As New FileStream(Path.Combine(DataDirectory, "StoreItems.txt"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using

        ' These rows are written straight to the files after the window closed, so the next start
        ' sees them as saved data.
        Dim objFileStores As New CFileStores
        Dim lngSecondStoreID As Long = objFileStores.Add("Second Store")
        Dim objFileDepartments As New CFileDepartments
        objFileDepartments.Add(lngSecondStoreID, "Bakery")
        Dim objOptions As New COptions
        ' The restart should open the second store, not the first one created.
        objOptions.SaveOption("LastStoreOpened", CStr(lngSecondStoreID))
        Dim objFileLists As New CFileLists
        ' Lists are added out of date order; the restart showing "Newest" (March, added second)
        ' means it picks the latest date, not the last added.
        objFileLists.Add("Older", #1/1/2026#, 0.08, lngSecondStoreID)
        objFileLists.Add("Newest", #3/1/2026#, 0.08, lngSecondStoreID)
        objFileLists.Add("Middle", #2/1/2026#, 0.08, lngSecondStoreID)

        Dim restarted As FrmGroceryList = OpenMainWindow()
        OnUi(Sub()
                 Assert.Equal("Second Store", restarted.txtStoreName.Text)
                 Assert.Equal("Newest", restarted.txtListName.Text)
                 restarted.Close()
             End Sub)
    End Sub

End Class
