''' <summary>Jobs 15 (language), 16 (new cash desk), 17 (automatic update), 18 (repair services) and 19 (repair registry).</summary>
Public Class LanguageTests

    ''' <summary>
    ''' Path of the desktop shortcut. Tests fill it with the text "old" first, so the first byte of
    ''' the file shows whether the form rewrote it.
    ''' </summary>
    Private Shared ReadOnly Shortcut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "GUIInfo.lnk")

    ''' <summary>
    ''' Opens the form through Open with the given repair mode and selects tab index 5, which holds
    ''' the language, cash desk, update and repair controls. The repair services tests pass True.
    ''' </summary>
    Private Shared Function OpenLanguageTab(Optional ByVal repairMode As Boolean = False) As frmInfo
        Dim form As frmInfo = Open(repairMode)
        form.SSTab1.SelectedIndex = 5
        Return form
    End Function

    ''' <summary>
    ''' Creates the desktop folder if needed and overwrites the shortcut with the three characters
    ''' "old", so a later byte check only passes if the form replaced the file.
    ''' </summary>
    Private Shared Sub OldShortcut()
        Directory.CreateDirectory(Path.GetDirectoryName(Shortcut))
        File.WriteAllText(Shortcut, "old")
    End Sub

    ''' <summary>
    ''' Opens the machine-wide Run key writable because the tests delete values from it. Each call
    ''' returns a new key handle.
    ''' </summary>
    Private Shared Function RunKey() As RegistryKey
        Return Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
    End Function

    <Fact>
    Public Sub ChoosingALanguageShowsEveryTextInItAndKeepsIt()
        Dim folder As String = NewInstallation()
        OldShortcut()
        Using form As frmInfo = OpenLanguageTab()
            Assert.Equal({"French", "German", "Arabic", "Italian", "Turkish", "Portuguese", "English"}, form.lstLanguage.Items.Cast(Of String)())
            Assert.Equal("English", form.lstLanguage.Text)
            form.lstLanguage.SelectedItem = "French"
            Assert.Equal("Fichiers", form.SSTab1.TabPages(4).Text)
            Assert.Equal("Taille", form.LVFiles.ColumnHeaders(5).Text)
            Assert.Equal("&Quitter", form.cmdQuit.Text)
            Assert.Equal("Réparer Autorisations Base Registre", form.cmdRepairRegistry.Text)
        End Using
        ' The files are read after the Using block disposes the form. The language must be written
        ' both to G7.ini and to DB\G7Data.ini.
        Assert.Contains("Language=French", File.ReadAllLines(Path.Combine(folder, "G7.ini")))
        Assert.Contains("Language=French", File.ReadAllLines(Path.Combine(folder, "DB", "G7Data.ini")))
        ' The "old" text starts with a different byte, so a first byte of &H4C shows the shortcut
        ' file was replaced.
        Assert.Equal(&H4C, File.ReadAllBytes(Shortcut)(0))
    End Sub

    <Fact>
    Public Sub NewCashDeskIsStoredWithTheShortcutsRecreated()
        Dim folder As String = NewInstallation()
        OldShortcut()
        Using form As frmInfo = OpenLanguageTab()
            Assert.False(form.chkNewCashDesk.Checked)
            form.chkNewCashDesk.Checked = True
        End Using
        Assert.Contains("NewCashDesk=1", File.ReadAllLines(Path.Combine(folder, "G7.ini")))
        Assert.Equal(&H4C, File.ReadAllBytes(Shortcut)(0))
        Using form As frmInfo = OpenLanguageTab()
            Assert.True(form.chkNewCashDesk.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticUpdateWritesOrRemovesTheRunValue()
        NewInstallation()
        ' Passing False makes the delete succeed even when the value is absent, so the test always
        ' starts with automatic update off.
        RunKey().DeleteValue("FlexibleUpdate", False)
        Using form As frmInfo = OpenLanguageTab()
            form.chkAutomaticUpdate.Checked = True
            ' The stored command is the quoted path of GUICheckUpdate.exe in the application
            ' folder followed by " batch". The quotes keep a path containing spaces as one
            ' argument.
            Assert.Equal("""" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GUICheckUpdate.exe") & """ batch", RunKey().GetValue("FlexibleUpdate"))
            ' The software tab row at index 3 must already show "Yes" without reopening the form.
            form.SSTab1.SelectedIndex = 1
            Assert.Contains("Automatic update", form.lstViewSoftware.Items(3).Text)
            Assert.Equal("Yes", form.lstViewSoftware.Items(3).SubItems(1).Text)
            form.SSTab1.SelectedIndex = 5
            form.chkAutomaticUpdate.Checked = False
            ' Unticking must delete the value rather than blank it. GetValue returns Nothing only
            ' for a missing value.
            Assert.Null(RunKey().GetValue("FlexibleUpdate"))
        End Using
    End Sub

    <Fact>
    Public Sub RepairServicesAfterConfirmation()
        NewInstallation()
        Using form As frmInfo = OpenLanguageTab(True)
            Assert.True(form.cmdRepairServices.Visible)
            ' WithDialogs clicks the button and answers the dialogs in order: Yes to the
            ' confirmation, then OK to the result. It returns the two texts shown.
            Dim seen = WithDialogs(Sub() form.cmdRepairServices.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Equal({"Repair Services: Confirm repair?", "Repair Services: Repair done"}, seen)
        End Using
    End Sub

    <Fact>
    Public Sub RepairServicesShowsTheErrorAndNeedsRepairModeAndSiteData()
        Dim folder As String = NewInstallation()
        ' Without the shared folder the repair fails after confirmation, and the error appears in
        ' the second dialog.
        Directory.Delete(Path.Combine(folder, "shared"))
        Using form As frmInfo = OpenLanguageTab(True)
            Dim seen = WithDialogs(Sub() form.cmdRepairServices.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.Contains("Shared folder not found", seen(1))
        End Using
        Using form As frmInfo = OpenLanguageTab(False)
            Assert.False(form.cmdRepairServices.Visible)
        End Using
        ' Nothing gives an installation without site data. The button then stays hidden even in
        ' repair mode.
        NewInstallation(Nothing)
        Using form As frmInfo = OpenLanguageTab(True)
            Assert.False(form.cmdRepairServices.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RepairRegistryShowsTheGdiQuotaAgainOrTheError()
        NewInstallation()
        SetLockKey(True)
        Dim quota As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows"
        Using form As frmInfo = OpenLanguageTab()
            Assert.Equal("GDI Quota: 10000", form.lblGdiQuota.Text)
            ' The quota is changed behind the form's back. The label only follows after the repair
            ' button is clicked, which rereads it.
            Registry.LocalMachine.OpenSubKey(quota, True).SetValue("GDIProcessHandleQuota", 12000)
            form.cmdRepairRegistry.PerformClick()
            Assert.Equal("GDI Quota: 12000", form.lblGdiQuota.Text)
            ' Restores 10000 so later tests start from the same quota.
            Registry.LocalMachine.OpenSubKey(quota, True).SetValue("GDIProcessHandleQuota", 10000)

            ' With the lock key set to False, the click shows exactly one error dialog instead of
            ' refreshing the label.
            SetLockKey(False)
            Dim seen = WithDialogs(Sub() form.cmdRepairRegistry.PerformClick(), DialogResult.OK)
            Assert.Contains("Key not found in registry", Assert.Single(seen))
        End Using
    End Sub
End Class
