''' <summary>Jobs 3 (activation key), 4 (new serial), 5 (delete serial) and 6 (dongle).</summary>
Public Class ActivationKeyTests

    ''' <summary>
    ''' Each test writes a fresh installation, sets or removes the IXNOREL registry key, then opens
    ''' frmInfo on its first tab and checks what the key and dongle fields show. The 300 ms pump
    ''' after switching tabs lets the form handle the tab change before anything is read.
    ''' </summary>
    Private Shared Function OpenKeyTab() As frmInfo
        Dim form As frmInfo = Open()
        form.SSTab1.SelectedIndex = 0
        Pump(300)
        Return form
    End Function

    <Fact>
    Public Sub KeyTabShowsTheStoredKeyAndCopiesIt()
        NewInstallation()
        SetLockKey(True, "11112222")
        Using form As frmInfo = OpenKeyTab()
            Assert.Equal("11112222", form.lblKey.Text)
            ' The key shown on the tab is also put on the clipboard.
            Assert.Equal("11112222", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub KeyTabStoresANewKeyWhereNoneIsAndSaysWhenItCantReadOne()
        NewInstallation()
        SetLockKey(True)
        Using form As frmInfo = OpenKeyTab()
            ' With IXNOREL present but no LockKey value, the tab makes a key of one to nine digits
            ' and writes it back, so the label and the registry must agree.
            Assert.Matches("^[0-9]{1,9}$", form.lblKey.Text)
            Assert.Equal(StoredLockKey(), form.lblKey.Text)
        End Using

        ' Deleting IXNOREL makes the key unreadable, so the label shows the error text instead of
        ' a number.
        SetLockKey(False)
        Using form As frmInfo = OpenKeyTab()
            Assert.Equal("Can't read the serial number", form.lblKey.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnLabel1StoresANewSerial()
        NewInstallation()
        ' Starting from "0" lets NotEqual prove that the double-click wrote a new serial.
        SetLockKey(True, "0")
        Using form As frmInfo = OpenKeyTab()
            Raise(form.Label1, "OnDoubleClick", EventArgs.Empty)
            Assert.NotEqual("0", StoredLockKey())
            Assert.Equal(StoredLockKey(), form.lblKey.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewSerialNeedsTheInstallationKey()
        NewInstallation()
        SetLockKey(False)
        Using form As frmInfo = OpenKeyTab()
            ' With IXNOREL missing, the double-click opens exactly one message box, answered OK,
            ' and must not create the key.
            Dim seen = WithDialogs(Sub() Raise(form.Label1, "OnDoubleClick", EventArgs.Empty), DialogResult.OK)
            Assert.EndsWith("Key not found in registry. Please reinstall G7", Assert.Single(seen))
            Assert.Null(Registry.Users.OpenSubKey(IXNOREL))
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnLabel2DeletesTheSerialAndReadsTheKeyAgain()
        NewInstallation()
        SetLockKey(True, "0")
        Using form As frmInfo = OpenKeyTab()
            Raise(form.Label2, "OnDoubleClick", EventArgs.Empty)
            Assert.NotEqual("0", StoredLockKey())
            Assert.Equal(StoredLockKey(), form.lblKey.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DongleShowsItsIdCompanyAndSaleType()
        NewInstallation()
        Using form As frmInfo = OpenKeyTab()
            Assert.True(form.fraDongle.Visible)
            Assert.Equal("123456", form.txtDongleID.Text)
            Assert.Equal("42", form.txtCompanyID.Text)
            Assert.True(form.optDongleType(0).Checked)
        End Using

        ' The omitted first argument writes the default G7Data.ini; only StandAlone changes, which
        ' moves the check to the second option.
        NewInstallation(, G7Ini.Replace("StandAlone=1", "StandAlone=0"))
        Using form As frmInfo = OpenKeyTab()
            Assert.True(form.optDongleType(1).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub DongleThatCantBeReadOrIsMissing()
        ' Without CompanyId the company reads "???" and neither sale type is checked, even though
        ' StandAlone=1 is still present.
        NewInstallation(, G7Ini.Replace("CompanyId=42", ""))
        Using form As frmInfo = OpenKeyTab()
            Assert.Equal("???", form.txtCompanyID.Text)
            Assert.False(form.optDongleType(0).Checked OrElse form.optDongleType(1).Checked)
        End Using

        ' Renaming the section leaves no [Dongle], so the dongle frame is hidden.
        NewInstallation(, G7Ini.Replace("[Dongle]", "[NoDongle]"))
        Using form As frmInfo = OpenKeyTab()
            Assert.False(form.fraDongle.Visible)
        End Using
    End Sub
End Class
