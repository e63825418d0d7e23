Imports System.Reflection

''' <summary>
''' A G7 installation in a temp folder, frmInfo opened as Sub Main opens it, and the modal dialogs
''' that a job opens answered in turn.
''' </summary>
Module Harness
    ''' <summary>
    ''' Each test calls NewInstallation and then Open. G7PATH and the IXNOREL registry key are
    ''' shared by the whole process and machine, so each test overwrites them rather than restoring
    ''' them. Raise and FieldOf reach non-public members by reflection. WithDialogs answers dialogs
    ''' from a Forms timer, whose ticks run inside the modal loops that the action starts.
    ''' </summary>
    Public Const IXNOREL As String = ".Default\Software\IXNOREL"

    ''' <summary>
    ''' Lines are joined with LF; the tests replace the exact texts "StandAlone=1", "CompanyId=42"
    ''' and "[Dongle]", so each must appear only once.
    ''' </summary>
    Public ReadOnly G7Ini As String = String.Join(vbLf, {
        "[Installation]", "Product=G7", "Version=7.2.1", "Date=2026-11-30",
        "[Settings]", "Language=English", "NewCashDesk=0",
        "[Season]", "Code=W26", "Label=Winter",
        "[Paths]", "GSharedPath=shared",
        "[Dongle]", "Id=123456", "CompanyId=42", "StandAlone=1"})

    ''' <summary>
    ''' Only domains 3 and 4 have Emitter=7, the company's Code, so they are the domains the company
    ''' emits; Computer is the name of the machine running the tests.
    ''' </summary>
    Public ReadOnly G7Data As String = String.Join(vbLf, {
        "[Company]", "Code=7", "DAZServer=DAZSRV", "DAZDatabase=DAZDB",
        "[SDControl]", "Enabled=1",
        "[SkiDomain 3]", "Label=North", "CompanyID=17", "Emitter=7",
        "[SkiDomain 4]", "Label=South", "CompanyID=18", "Emitter=7",
        "[SkiDomain 5]", "Label=Other", "CompanyID=19", "Emitter=8",
        "[SiteProfile P1]", "Label=Main site",
        "[CashDesk C01]", "Label=Front desk", "Computer=" & Environment.MachineName, "NetworkPath=//server/c01", "Central=1", "Profile=P1",
        "[Database DTA]", "Server=SQL1", "Database=G7DTA", "PhotoPath=//server/photos",
        "[Database Sale]", "Server=SQL2", "Database=G7Sale",
        "[Database Account]", "Server=SQL3", "Database=G7Account"})

    ''' <summary>A new installation (G7PATH): G7.ini, the message texts, and DB\G7Data.ini unless Nothing.</summary>
    Function NewInstallation(Optional ByVal g7DataIni As String = "", Optional ByVal g7IniText As String = Nothing) As String
        ' Each call makes a new uniquely named folder; "" writes the default G7Data.ini, Nothing
        ' writes no DB folder, and any other text is written as is.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "g7-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "Message"))
        Directory.CreateDirectory(Path.Combine(folder, "shared"))
        ' GMGUIInfo.mdb must sit in the Message folder of the test output, or File.Copy throws.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Message", "GMGUIInfo.mdb"), Path.Combine(folder, "Message", "GMGUIInfo.mdb"))
        File.WriteAllText(Path.Combine(folder, "G7.ini"), If(g7IniText, G7Ini))
        If g7DataIni IsNot Nothing Then
            Directory.CreateDirectory(Path.Combine(folder, "DB"))
            File.WriteAllText(Path.Combine(folder, "DB", "G7Data.ini"), If(g7DataIni = "", G7Data, g7DataIni))
        End If
        ' G7PATH is set for the whole process, so the last installation made is the one the form
        ' reads.
        Environment.SetEnvironmentVariable("G7PATH", folder)
        Return folder
    End Function

    Sub SetLockKey(ByVal installed As Boolean, Optional ByVal value As String = Nothing)
        ' False keeps the delete from throwing when the key is already absent.
        Registry.Users.DeleteSubKeyTree(IXNOREL, False)
        If installed Then
            Using key As RegistryKey = Registry.Users.CreateSubKey(IXNOREL)
                ' With installed but no value, the key exists without LockKey, which is the case
                ' where the form makes a new key.
                If value IsNot Nothing Then key.SetValue("LockKey", value)
            End Using
        End If
    End Sub

    Function StoredLockKey() As String
        Using key As RegistryKey = Registry.Users.OpenSubKey(IXNOREL)
            ' Expects IXNOREL to exist.
            Return CStr(key.GetValue("LockKey"))
        End Using
    End Function

    ''' <summary>Opens the window as Sub Main does.</summary>
    Function Open(Optional ByVal repairMode As Boolean = False) As frmInfo
        ' The repair mode and upgrade support are set before the form is built, so its loading
        ' already sees them.
        GGlobal.IsModeRepair = repairMode
        UpgradeSupport.InitUpgradeSupport()
        Dim form As New frmInfo
        form.Show()
        Pump(50)
        Return form
    End Function

    Sub Pump(ByVal milliseconds As Integer)
        ' The loop runs at least once and processes window messages about every 10 ms until the
        ' deadline.
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Raises a protected On... event method of a control, as a user's action would.</summary>
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' Instance and NonPublic also find protected methods inherited from the Windows Forms base
        ' classes, such as OnDoubleClick.
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Private Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        ' A private field of a base class is not returned for the derived type, so the search
        ' climbs the base types until one declares the name.
        Do While type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic) Is Nothing
            type = type.BaseType
        Loop
        Return type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>
    ''' Runs the action and answers each modal dialog it opens with the next answer: a file name for a
    ''' file dialog, else a DialogResult. Returns each dialog's title and text.
    ''' </summary>
    Function WithDialogs(ByVal action As Action, ByVal ParamArray answers() As Object) As List(Of String)
        Dim seen As New List(Of String)
        ' Forms already open before the action are never answered.
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        ' A Forms timer ticks on the UI thread, so it keeps firing inside the modal loop of each
        ' dialog that the action opens.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    ' A form not yet visible is left for a later tick, so each dialog is answered
                    ' once, after it has appeared.
                    If known.Contains(dialog) OrElse Not dialog.Visible Then Continue For
                    known.Add(dialog)
                    ' seen.Count picks the answer, so each dialog takes the next one; dialogs
                    ' beyond the list get Cancel.
                    Dim answer As Object = If(seen.Count < answers.Length, answers(seen.Count), DialogResult.Cancel)
                    If dialog.GetType().Name = "MessageBoxForm" Then
                        seen.Add(dialog.Text & ": " & CStr(FieldOf(dialog, "msgbox_text")))
                        ' Setting DialogResult on a modal form closes it and ends its ShowDialog.
                        dialog.DialogResult = CType(answer, DialogResult)
                    Else
                        seen.Add(dialog.Text)
                        Dim owner As Object = FieldOf(dialog, "owner")
                        ' Any dialog that is not a message box is treated as a file dialog: the
                        ' answer is typed into its file name box.
                        CType(FieldOf(owner, "fileNameComboBox"), ComboBox).Text = CStr(answer)
                        ' Later, so that this tick ends and the next can answer a dialog that the click opens.
                        dialog.BeginInvoke(New Action(AddressOf CType(FieldOf(owner, "openSaveButton"), Button).PerformClick))
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Disposing stops the timer, so no dialog that opens after the action is answered.
            timer.Dispose()
        End Try
        Return seen
    End Function
End Module
