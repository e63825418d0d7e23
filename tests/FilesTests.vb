''' <summary>Jobs 13 (files) and 14 (export).</summary>
Public Class FilesTests

    ''' <summary>
    ''' The tests drive the files tab (index 4): a node of TVFiles is chosen by key, the form fills
    ''' LVFiles, and Listed flattens each row into "File|Version|State|Attributes|Size|Date" for
    ''' comparison. Export runs through WithDialogs, which answers the save dialog and message boxes
    ''' in order.
    ''' </summary>
    Private Shared Function OpenFilesTab() As frmInfo
        Dim form As frmInfo = Open()
        form.SSTab1.SelectedIndex = 4
        Return form
    End Function

    ''' <summary>Moves onto a node with an arrow key, as a user does.</summary>
    Private Shared Sub MoveTo(ByVal form As frmInfo, ByVal key As String)
        ' Selecting alone is not enough; the list is refilled only after the key-up that follows.
        form.TVFiles.Nodes.Item(key).Selected = True
        Raise(form.TVFiles, "OnKeyUp", New KeyEventArgs(Keys.Down))
    End Sub

    Private Shared Function Listed(ByVal form As frmInfo) As List(Of String)
        ' Columns 0 to 5 are read, with SubItems(0) being the item's own text.
        Return form.LVFiles.ListItems.Cast(Of MSComctlLib.ListItem)().Select(Function(i) String.Join("|", Enumerable.Range(0, 6).Select(Function(c) i.SubItems(c)))).ToList()
    End Function

    <Fact>
    Public Sub FilesTabListsTheFilesOfTheChosenFolder()
        Dim folder As String = NewInstallation()
        Directory.CreateDirectory(Path.Combine(folder, "ini"))
        ' New Byte(1234566) is 1,234,567 bytes, expected as "1 234 567" with spaces grouping the
        ' thousands.
        File.WriteAllBytes(Path.Combine(folder, "ini", "Big.INI"), New Byte(1234566) {})
        File.WriteAllText(Path.Combine(folder, "ini", ".hidden.ini"), "")
        File.WriteAllText(Path.Combine(folder, "ini", "notes.txt"), "")
        File.SetAttributes(Path.Combine(folder, "ini", "Big.INI"), FileAttributes.ReadOnly)
        Dim stamp As Date = File.GetLastWriteTime(Path.Combine(folder, "ini", "Big.INI"))
        Using form As frmInfo = OpenFilesTab()
            ' The tree holds 14 nodes, and at opening the list already shows the single message
            ' file, with Version and State empty.
            Assert.Equal(14, form.TVFiles.Nodes.Count)
            Assert.StartsWith("gmguiinfo.mdb|||", Assert.Single(Listed(form)))

            MoveTo(form, "TI")
            ' Only .ini files are listed, so notes.txt is missing, and names are lowercased; the
            ' dot row is cut after its last "|" so its date is not compared, and big.ini's date
            ' joins the short date and the long time.
            Assert.Equal({".hidden.ini|||H|0|", "big.ini|||R|1 234 567|" & stamp.ToShortDateString() & " " & stamp.ToLongTimeString()}, Listed(form).Select(Function(row) If(row.StartsWith("."), row.Substring(0, row.LastIndexOf("|") + 1), row)))

            MoveTo(form, "T")
            ' Node "T" lists no file, even though it is chosen after "TI".
            Assert.Empty(Listed(form))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnClickSortsOnThatColumnAndFlipsTheOrder()
        Dim folder As String = NewInstallation()
        Directory.CreateDirectory(Path.Combine(folder, "INI"))
        File.WriteAllText(Path.Combine(folder, "INI", "a.ini"), "1")
        File.WriteAllText(Path.Combine(folder, "INI", "b.ini"), "12")
        Using form As frmInfo = OpenFilesTab()
            MoveTo(form, "TI")
            ' Column 4 is Size: b.ini (2 bytes) comes before a.ini (1 byte), so the order is
            ' descending; the click on column 0 then gives ascending by name, showing that each
            ' click flips the order even when the column changes.
            Raise(form.LVFiles, "OnColumnClick", New ColumnClickEventArgs(4))
            Assert.Equal({"b.ini", "a.ini"}, form.LVFiles.ListItems.Cast(Of MSComctlLib.ListItem)().Select(Function(i) i.Text))
            Raise(form.LVFiles, "OnColumnClick", New ColumnClickEventArgs(0))
            Assert.Equal({"a.ini", "b.ini"}, form.LVFiles.ListItems.Cast(Of MSComctlLib.ListItem)().Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheListShownThenAppendsAfterTheQuestion()
        NewInstallation()
        Dim csv As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Using form As frmInfo = OpenFilesTab()
            Dim seen = WithDialogs(Sub() form.cmdExport.PerformClick(), csv, DialogResult.OK)
            ' seen(0) is the save dialog's title, and seen(1) the message box that confirms the
            ' export.
            Assert.Equal("Export: Export done", seen(1))
            ' FF FE is the UTF-16 little-endian byte order mark, matching Encoding.Unicode when
            ' the lines are read back.
            Assert.Equal({&HFF, &HFE}, File.ReadAllBytes(csv).Take(2).Select(Function(b) CInt(b)))
            ' Every column is written, the empty Version and State included.
            Dim row As String = Listed(form).Single().Replace("|", ";")
            ' Four semicolons after the name leave Version, State and Attributes empty, then the
            ' size in spaced digits, then a date.
            Assert.Matches("^gmguiinfo\.mdb;;;;[0-9 ]+;\S", row)
            Assert.Equal({"File;Version;State;Attributes;Size;Date", row}, File.ReadAllLines(csv, Text.Encoding.Unicode))

            ' The second export opens four dialogs, and the third one is the append question,
            ' answered Yes; the header is not written again.
            seen = WithDialogs(Sub() form.cmdExport.PerformClick(), csv, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
            Assert.Equal("File exists: The file already exists. Append to it?", seen(2))
            Assert.Equal({"File;Version;State;Attributes;Size;Date", row, row}, File.ReadAllLines(csv, Text.Encoding.Unicode))
        End Using
    End Sub

    <Fact>
    Public Sub ExportAllWritesEveryNodeDownToTheLast()
        Dim folder As String = NewInstallation()
        Directory.CreateDirectory(Path.Combine(folder, "INI"))
        Directory.CreateDirectory(Path.Combine(folder, "ModelINI"))
        File.WriteAllText(Path.Combine(folder, "INI", "site.ini"), "")
        File.WriteAllText(Path.Combine(folder, "ModelINI", "model.ini"), "")
        Dim csv As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        Using form As frmInfo = OpenFilesTab()
            ' With chkAll checked, every node's files are exported, in tree order; only the first
            ' column is compared.
            form.chkAll.Checked = True
            WithDialogs(Sub() form.cmdExport.PerformClick(), csv, DialogResult.OK)
        End Using
        Assert.Equal({"File", "gmguiinfo.mdb", "g7data.ini", "site.ini", "model.ini"}, File.ReadAllLines(csv, Text.Encoding.Unicode).Select(Function(line) line.Split(";"c)(0)))
    End Sub
End Class
