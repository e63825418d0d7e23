''' <summary>Jobs 8 (save as), 9 (print), 10 (quick launch shortcut), 11 (system panel) and 12 (ODBC panel).</summary>
Public Class SoftwareTests

    ''' <summary>
    ''' Temp file in which the started shell command records the command line it was given.
    ''' </summary>
    Private Shared ReadOnly ShellLog As String = Path.Combine(Path.GetTempPath(), "shell-standin.log")

    ''' <summary>What the shell stand-ins were asked, once the started one has written it.</summary>
    Private Shared Function ShellAsked(ByVal action As Action) As String
        ' Deleting first prevents a log left by an earlier test from ending the wait early.
        File.Delete(ShellLog)
        action()
        ' The started process writes the log on its own, so this polls up to 100 times, pumping 50
        ' ms between checks, until the file has text. If it never appears, the final read throws.
        For i As Integer = 1 To 100
            If File.Exists(ShellLog) AndAlso File.ReadAllText(ShellLog) <> "" Then Exit For
            Pump(50)
        Next
        Return File.ReadAllText(ShellLog).Trim()
    End Function

    <Fact>
    Public Sub SaveAsReplacesTheFileWithTheReport()
        NewInstallation()
        Dim report As String = Path.Combine(Path.GetTempPath(), "report.txt")
        File.WriteAllText(report, "old")
        Using form As frmInfo = Open()
            ' The save dialog is answered with the report path and OK. The existing "old" file
            ' must be replaced, not appended to.
            WithDialogs(Sub() form.cmdSaveAs.PerformClick(), report, DialogResult.OK)
        End Using
        Dim lines As String() = File.ReadAllLines(report)
        Assert.Equal("G7 - Information 7.2.1", lines(0))
        ' 22 equals signs, the length of the title "G7 - Information 7.2.1".
        Assert.Equal(New String("="c, 22), lines(1))
        Assert.Equal("", lines(2))
        ' Labels are padded to 60 columns and followed by " : value". A row with a blank label and
        ' no value gives 60 spaces, and a label without a value such as Stock has no " : " part.
        Assert.Equal("Version".PadRight(60) & " : 7.2.1", lines(3))
        Assert.Contains(New String(" "c, 60), lines)
        Assert.Contains("Stock".PadRight(60), lines)
    End Sub

    <Fact>
    Public Sub PrintSendsTheReportToThePrinter()
        NewInstallation()
        Using form As frmInfo = Open()
            form.cmdPrint.PerformClick()
        End Using
        ' Printing writes the same report layout, line by line, to this temp file.
        Dim printed As String() = File.ReadAllLines(Path.Combine(Path.GetTempPath(), "printer-standin.txt"))
        Assert.Equal("G7 - Information 7.2.1", printed(0))
        Assert.Contains("Cash desk".PadRight(60) & " : C01 - Front desk", printed)
    End Sub

    <Fact>
    Public Sub QuickLaunchShortcutShowsThePinMessageThenTheProgramInTheShell()
        NewInstallation()
        Using form As frmInfo = Open()
            Dim seen As List(Of String) = Nothing
            ' ShellAsked clears the log before the click. The click must show one pin message,
            ' then open Explorer with the program selected.
            Dim asked As String = ShellAsked(Sub() seen = WithDialogs(Sub() form.cmdCreateQuickLaunchShorcut.PerformClick(), DialogResult.OK))
            Assert.Contains("Pin GuiTraceCompilation.exe to the taskbar", Assert.Single(seen))
            Assert.Equal("explorer.exe /select," & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GuiTraceCompilation.exe"), asked)
        End Using
    End Sub

    <Fact>
    Public Sub SystemPanelOpensTheSystemApplet()
        NewInstallation()
        Using form As frmInfo = Open()
            ' The system and ODBC buttons sit on tab indexes 2 and 3.
            form.SSTab1.SelectedIndex = 2
            Assert.Equal("rundll32.exe shell32.dll,Control_RunDLL sysdm.cpl", ShellAsked(Sub() form.cmdSysInfo.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub OdbcPanelOpensTheOdbcApplet()
        NewInstallation()
        Using form As frmInfo = Open()
            form.SSTab1.SelectedIndex = 3
            Assert.Equal("rundll32.exe shell32.dll,Control_RunDLL odbccp32.cpl", ShellAsked(Sub() form.cmdODBCPanel.PerformClick()))
        End Using
    End Sub
End Class
