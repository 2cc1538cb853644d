''' <summary>
''' Naming a catalog (.mdb) fills the list of systems, through the OleDb stand-in and a catalog made
''' from the project's schema; the errors the programs handle.
''' </summary>
Public Class CatalogTests

    <Fact>
    Public Sub DrabeTixListsTheCatalogSystemsFromTheButton()
        EnsureShop()
        ' The names go in as ZETA, -HIDDEN, ALPHA, yet the list must come back as ALPHA then ZETA,
        ' so the form sorts the systems and leaves out the name given as "-HIDDEN".
        Dim strMdb As String = MakeCatalog("ZETA", "-HIDDEN", "ALPHA")
        Using d As FormDriver = DrabeTixOnMySql("shop")
            ' OpenCatalog types the file name and the full path into the two MDB fields, then
            ' presses the system-list button, as a user would.
            d.OpenCatalog(strMdb)
            Assert.Empty(d.Messages)
            Assert.Equal({"ALPHA", "ZETA"}, d.Items("lstSystem"))
            ' The log names the catalog by its file name only, without the folder.
            Assert.True(d.LogHas(IO.Path.GetFileName(strMdb) & "に接続しました."))
            Assert.True(d.Ctl(Of Button)("cmdReverse").Visible)
            ' Contains with EndsWith lets the history list hold other entries, and text before the
            ' path within this one.
            Assert.Contains(d.Items("lstMDBFile"), Function(s) s.EndsWith(strMdb))
        End Using
    End Sub

    <Fact>
    Public Sub EvbeTecListsTheSystemsOfADroppedCatalogAndOfAListEntry()
        EnsureSales()
        Dim strMdb As String = MakeCatalog("SALES", "ACCOUNTS")
        Using d As FormDriver = EvbeTecOnPg("sales")
            ' A drop, unlike OpenCatalog, fills the full-path field itself, as the next assertion
            ' checks.
            d.DropFiles("txtMDBFile", strMdb)
            Assert.Empty(d.Messages)
            Assert.Equal({"ACCOUNTS", "SALES"}, d.Items("lstSystem"))
            Assert.Equal(strMdb, d.Text("txtMDBFull"))
            Assert.True(d.Ctl(Of Button)("cmdReverse").Visible)

            ' The list is emptied first, so only the double-click below can fill it again.
            d.Ctl(Of ListBox)("lstSystem").Items.Clear()
            ' This needs an entry for the path, which the drop above is expected to have left;
            ' without one, FindIndex gives -1 and no entry is selected.
            d.DoubleClickItem("lstMDBFile", strMdb)
            Assert.Equal({"ACCOUNTS", "SALES"}, d.Items("lstSystem"))
        End Using
    End Sub

    <Fact>
    Public Sub DroppingTwoFilesAFolderOrAnotherFileIsRefused()
        EnsureShop()
        Dim strMdb As String = MakeCatalog("ALPHA")
        Dim strText As String = IO.Path.ChangeExtension(strMdb, ".txt")
        IO.File.WriteAllText(strText, "")
        Using d As FormDriver = DrabeTixOnMySql("shop")
            ' There are three refused drops: the same file twice, a folder, and a .txt file. Each
            ' shows its own message in this order, and none fills the system list.
            d.DropFiles("txtMDBFile", strMdb, strMdb)
            d.DropFiles("txtMDBFile", IO.Path.GetTempPath())
            d.DropFiles("txtMDBFile", strText)
            Assert.Equal({"複数のファイルは追加できません.", "フォルダは追加できません.", "拡張子.mdb 以外は追加でききません."}, d.Messages)
            Assert.Empty(d.Items("lstSystem"))
            Assert.False(d.Ctl(Of Button)("cmdReverse").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoCatalogOrHasNoSystemIsReported()
        EnsureSales()
        ' A catalog made with no system names opens, but it gives the no-system message rather
        ' than the not-a-catalog one.
        Dim strEmpty As String = MakeCatalog()
        Dim strOther As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Mono.Data.Sqlite.SqliteConnection.CreateFile(strOther)
        CatalogExec(strOther, "CREATE TABLE OTHER (A TEXT)")
        Using d As FormDriver = EvbeTecOnPg("sales")
            d.DropFiles("txtMDBFile", strEmpty)
            d.DropFiles("txtMDBFile", strOther)
            Assert.Equal({"リバース先のシステムがありませんでした.", "TableEditorのファイルではないようです."}, d.Messages)
            ' Only the not-a-catalog case is logged as an error.
            Assert.True(d.LogHas("[ERROR] : TableEditorのファイルではないようです."))
            Assert.False(d.Ctl(Of Button)("cmdReverse").Visible)
        End Using
    End Sub

End Class
