''' <summary>Jobs 1 (start), 2 (title clock), 7 (software info) and 20 (quit).</summary>
Public Class StartTests

    ''' <summary>
    ''' Joins each item's subitem texts with "|". For example, label "Version" and value "7.2.1"
    ''' become "Version|7.2.1", a label with no value stays as the label alone, and an empty item
    ''' gives "".
    ''' </summary>
    Private Shared Function Rows(ByVal form As frmInfo) As List(Of String)
        Return form.lstViewSoftware.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
    End Function

    <Fact>
    Public Sub StartsOnTheSoftwareTabWithItsTexts()
        NewInstallation()
        Using form As frmInfo = Open()
            ' The form must open on tab index 1, the software tab, with English captions.
            Assert.Equal(1, form.SSTab1.SelectedIndex)
            Assert.Equal("Version|7.2.1", Rows(form)(0))
            Assert.Equal("Files", form.SSTab1.TabPages(4).Text)
            Assert.Equal("&Quit", form.cmdQuit.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InitFailsWithoutG7IniOrMessageTexts()
        Dim folder As String = NewInstallation()
        File.Delete(Path.Combine(folder, "G7.ini"))
        ' The form is built directly and Init is called instead of Open, so its False result and
        ' its single error dialog can be observed.
        UpgradeSupport.InitUpgradeSupport()
        Dim result As Boolean = True
        Using form As New frmInfo
            Dim seen = WithDialogs(Sub() result = form.Init(), DialogResult.OK)
            Assert.False(result)
            Assert.Contains("G7.ini not found", Assert.Single(seen))
        End Using

        NewInstallation()
        ' The message database is looked up under Message in the folder named by the G7PATH
        ' environment variable.
        File.Delete(Path.Combine(Environment.GetEnvironmentVariable("G7PATH"), "Message", "GMGUIInfo.mdb"))
        UpgradeSupport.InitUpgradeSupport()
        Using form As New frmInfo
            Dim seen = WithDialogs(Sub() result = form.Init(), DialogResult.OK)
            Assert.False(result)
            Assert.Contains("Unable to open the message database of GUIInfo", Assert.Single(seen))
        End Using
    End Sub

    <Fact>
    Public Sub TitleShowsProductCaptionVersionDateAndTime()
        NewInstallation()
        Using form As frmInfo = Open()
            ' Pumping 300 ms lets the clock update the title. Only the prefix is checked because
            ' the time keeps changing.
            Pump(300)
            Assert.StartsWith("G7 - Information 7.2.1 - " & CStr(Today) & " - ", form.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SoftwareTabListsTheInstallationAndTheSite()
        Dim folder As String = NewInstallation()
        ' The activation key row must show the key given to SetLockKey.
        SetLockKey(True, "55554444")
        Using run As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
            run.DeleteValue("FlexibleUpdate", False)
        End Using
        Using form As frmInfo = Open()
            ' The second issuing company has a one-space label, and an empty row separates site
            ' data from paths. Stock, GrCl and Invoicing have no value. Database rows show the
            ' server, two spaces, then the database in parentheses.
            Assert.Equal({"Version|7.2.1", "Install date|2026-11-30", "Activation key|55554444", "Automatic update|No",
                          "Active language|English", "Active season|W26 - Winter", "Issuing company|North (17)", " |South (18)",
                          "Cash desk|C01 - Front desk", "Site profile|P1 - Main site", "",
                          "G7Path|" & folder, "GPath|" & folder, "Current path|" & folder, "Shared path|" & folder & "/shared",
                          "Network path|//server/c01", "DTA|SQL1  (G7DTA)", "DTA (Photo)|//server/photos", "Stock", "GrCl",
                          "Sale|SQL2  (G7Sale)", "Account|SQL3  (G7Account)", "Invoicing", "Control data|DAZSRV  (DAZDB)"}, Rows(form))
        End Using
    End Sub

    <Fact>
    Public Sub SoftwareTabWithoutCentralOrSiteData()
        ' With Central=0 the Sale row stays but the Account row disappears.
        NewInstallation(G7Data.Replace("Central=1", "Central=0"))
        Using form As frmInfo = Open()
            Assert.Contains("Sale|SQL2  (G7Sale)", Rows(form))
            Assert.DoesNotContain("Account|SQL3  (G7Account)", Rows(form))
        End Using

        ' Without site data the cash desk shows "Unknown cash desk", and no DTA or shared path
        ' rows appear.
        NewInstallation(Nothing)
        Using form As frmInfo = Open()
            Assert.Contains("Cash desk|Unknown cash desk", Rows(form))
            Assert.DoesNotContain(Rows(form), Function(row) row.StartsWith("DTA") OrElse row.StartsWith("Shared path"))
        End Using
    End Sub

    <Fact>
    Public Sub QuitButtonAndEscapeCloseTheWindow()
        NewInstallation()
        Dim form As frmInfo = Open()
        form.cmdQuit.PerformClick()
        Assert.True(form.IsDisposed)

        form = Open()
        ' ProcessDialogKey is not public, so it is invoked through reflection with Escape. Like
        ' the quit button, it must dispose the form.
        form.GetType().GetMethod("ProcessDialogKey", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, {Keys.Escape})
        Assert.True(form.IsDisposed)
    End Sub
End Class
