' Shows diagnostic information about the installed application. It covers the lock key and dongle,
' a property list of versions, paths and databases, the Windows and ODBC control panels,
' per-folder file listings, and administrator settings for language, cash-desk type and automatic
' update. Load runs Init to set up the shared global objects and then fills only the selected tab.
' Each tab refills itself whenever it is selected again. The bComponentsLoaded flag is set at the
' end of Load, so handlers that fire while controls are being set up do nothing. The files tab
' turns tree-node keys into a folder and pattern and fills LVFiles through DisplayFilesInfo and
' DisplayFileInfo. Export, print and save-as then serialise those lists.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Diagnostics
Imports vbAccelerator.Components.Shell
Imports System.Text
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports GBasic
Imports GData
Imports GSDControl
Friend Class frmInfo
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Message domain passed with every EMessage code to FindMessage, so all text on this form is
	''' looked up in this one domain.
	''' </summary>
	Const MyDomain As Short = 1
    ''' <summary>
    ''' Compared with the Version entry of Guidta.ini by getNextDTAVersion to decide whether DTAVer
    ''' is empty or this value.
    ''' </summary>
    Const NEXT_DTA_VERSION = "10"

    ''' <summary>
    ''' Each member's numeric value is the lookup key sent to FindMessage, and the values skip
    ''' numbers (2, 5 and others). Renumbering a member therefore changes which text is fetched, not
    ''' just the name.
    ''' </summary>
    Private Enum EMessage
        EMNothing = 0
        EMCaption = 1
        EMtabKey = 3
        EMlblComment = 4
        EMtabWindows = 6
        EMCantReadSerialnumber = 7
        EMtabODBC = 8
        EMtabFiles = 9
        EMtabDiagnostics = 10
        EMlblSProperties = 11
        EMlblSValue = 12
        EMlblWProperties = 13
        EMlblWValue = 14
        EMlblSVersion = 15
        EMlblSPath = 16
        EMlblSGPATH = 17
        EMlblSG7PATH = 18
        EMlblSGCurrentPATH = 19
        EMlblSGSharedPATH = 20
        EMlblSTempPATH = 21
        EMlblSActiveLanguage = 22
        EMlblSActiveSeason = 23
        EMlblSFloppyDisk = 24
        EMcmdSystemPanel = 98
        EMcmdODBCPanel = 99
        EMmsgtitleFileExist = 104
        EMmsgFileExist = 105
        EMmsgTitleExportOK = 106
        EMmsgExportOK = 107
        EMlblFFile = 108
        EMlblFVersion = 109
        EMlblFAttr = 110
        EMlblFSize = 111
        EMlblFDate = 112
        EMlblFTools = 116
        EMlblFAdmin = 117
        EMlblFLocalDB = 118
        EMlblFLocalINI = 119
        EMlblFDB = 120
        EMlblFINI = 121
        EMlblFWordDB = 122
        EMlblFModels = 123
        EMlblFMessages = 124
        EMlblFData = 125
        EMlblSCashDesk = 132
        EMlblSInstallDate = 133
        EMcmdExport = 137
        EMchkAll = 138
        EMerrNotFound = 139
        EMlblSState = 140
        EMfrmLanguage = 141
        EfraDongle = 142
        ElblDongleID = 143
        ElblCompanyID = 144
        EoptDongleWithSale = 145
        EoptDongleWithoutSale = 146
        EIssuingCompany = 147
        ENewCashDesk = 148
        NetworkPath = 149
        Photo = 150
        SiteProfile = 151
        AutomaticUpdate = 152
        AddShorcutTraceCompilation = 153
        TraceCompilationShorcutDescription = 154
        ControlData = 155
        DTAVersion = 156
        msgPinTaskBar = 157
        UnknownCashDesk = 158
    End Enum

    ''' <summary>
    ''' Positional indexes into SSTab1.TabPages, also compared with SelectedIndex in
    ''' SSTab1_SelectedIndexChanged and Timer1_Tick, so they must follow the designer's tab order.
    ''' </summary>
    Const CTABKey As Short = 0
    Const CTABSoftware As Short = 1
    Const CTABWindows As Short = 2
    Const CTABODBC As Short = 3
    Const CTABFiles As Short = 4
    Const CTABDiagnostics As Short = 5
    Private LastLevelWindows As Short
    Private LastLevelODBC As Short
    ''' <summary>
    ''' Zero-based index of the tree node whose files LVFiles currently shows. LoadFilesInfo resets
    ''' it to -1 so the next TVFiles_ClickEvent always reloads.
    ''' </summary>
    Private LastLevelFiles As Short
    ''' <summary>
    ''' Caption prefix built in LoadMessages. Timer1_Tick appends the current date and time to it,
    ''' so Me.Text is never set from it directly.
    ''' </summary>
    Private Title As String
    ''' <summary>
    ''' Stays False until the end of frmInfo_Load. The tab, language, cash-desk and auto-update
    ''' handlers test it, so setting control values during load does not save settings or rebuild
    ''' shortcuts.
    ''' </summary>
    Private bComponentsLoaded As Boolean
    ''' <summary>
    ''' Filled once in frmInfo_Load from getNextDTAVersion; it is either empty or NEXT_DTA_VERSION.
    ''' </summary>
    Private DTAVer As String = String.Empty
    ''' <summary>
    ''' Shorthand for FindMessage in this form's domain; most of the form calls
    ''' GGlobal.MMessage.FindMessage directly with the same arguments.
    ''' </summary>
    Private Function GetMessage(ByVal code As EMessage) As String
        Return GGlobal.MMessage.FindMessage(MyDomain, code)
    End Function

    '
    ' Initialisation
    '
    Public Function Init() As Boolean
        ' Initialisation runs in dependency order: GB, then GD only if GB succeeded, then GGSD
        ' only if GD exists, then the application object, GU and the message store. A failed GD or
        ' GGSD is set to Nothing rather than failing Init, which is why later code tests them for
        ' Nothing.
        Dim bResult As Boolean

        bResult = GBasicGBGlobal_definst.GB.Init(True)
        If bResult Then
            If Not GD.Init() Then
                GD = Nothing
            End If
        Else
            GD = Nothing
        End If
        ' GGSD needs both a successful GB and a live GD; otherwise it is cleared so that
        ' LoadSoftwareInfo skips the issuing-company rows.
        If bResult And GD IsNot Nothing Then
            If Not GGSD.Init() Then
                GGSD = Nothing
            End If
        Else
            GGSD = Nothing
        End If
        If bResult Then
            bResult = GGPLApplication_definst.Init()
        End If
        If bResult Then
            bResult = GUIGUIGlobal_definst.GU.Init()
        End If
        If bResult Then
            Config = New GConfig
            ' The message database path comes from the Database/Message entry of
            ' GPath\ini\GUIInfo.ini and is then resolved against G7Path. With the entry absent the
            ' default gives G7Path\Message\GMGUIInfo.mdb.
            Config.Init(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GPath, "ini\GUIInfo.ini"))
            Config.ReadString("Database", "Message", "Message\GMGUIInfo.mdb", MDataBaseName, False)
            MDataBaseName = GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, MDataBaseName)

            ' Init the Message object
            MMessage = New GMMessage
            ' A failed message store is reported but still makes Init return False, so
            ' frmInfo_Load ends the program before any text lookup happens.
            bResult = MMessage.Init(MDataBaseName)
            If Not bResult Then
                GBasicGBGlobal_definst.GB.ErrorInitMessage(GGBasic.MessageForInit(GGBasic.EInitMessages.ErIMmessage) & " GUIInfo", Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, MDataBaseName)
            End If
        End If

        Init = bResult
    End Function

    '
    ' Load section 1 messages
    '
    Private Sub LoadMessages()

        ' Title
        Title = GGPLApplication_definst.GetProductName() & " - " & GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMCaption) & " " & GBasicCS.GG7.GetAppInstallVersion()
        ' Quit, Save As and Print use the shared GUI translator's global messages; every other
        ' caption comes from this form's message domain.
        cmdQuit.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGQuit)
        cmdExport.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMcmdExport)

        ' Menu item and context menu
        cmdSaveAs.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGSaveAs)
        cmdPrint.Text = GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(GUI.GDeclaration.EGGUIDglobalMessages.EGPrint)

        ' Key
        frmLock.Text = ""
        ' Tab captions are addressed by CTAB index, so a tab removed or reordered in the designer
        ' changes which page receives which caption.
        Me.SSTab1.TabPages.Item(CTABKey).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabKey)
        Me.lblComment.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblComment)
        Me.lblKey.Text = ""

        ' Dongle
        fraDongle.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EfraDongle)
        lblDongleID.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.ElblDongleID)
        lblCompanyID.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.ElblCompanyID)
        ' optDongleType is a control array: index 0 is the 'with sale' option and index 1 'without
        ' sale', matching how Timer1_Tick checks them.
        Me.optDongleType(0).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EoptDongleWithSale)
        Me.optDongleType(1).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EoptDongleWithoutSale)

        Me.SSTab1.TabPages.Item(CTABSoftware).Text = GGPLApplication_definst.GetProductName()
        Me.lstViewSoftware.Columns(0).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSProperties)
        Me.lstViewSoftware.Columns(1).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSValue)

        Me.SSTab1.TabPages.Item(CTABWindows).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabWindows)
        Me.cmdSysInfo.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMcmdSystemPanel)

        Me.SSTab1.TabPages.Item(CTABODBC).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabODBC)
        Me.cmdODBCPanel.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMcmdODBCPanel)

        Me.SSTab1.TabPages.Item(CTABFiles).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabFiles)
        ' ColumnHeaders of this COM list view is 1-based, unlike lstViewSoftware.Columns. Column 3
        ' is captioned with the State message and receives the required version written by
        ' DisplayFileInfo.
        Me.LVFiles.ColumnHeaders(1).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFFile)
        Me.LVFiles.ColumnHeaders(2).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFVersion)
        Me.LVFiles.ColumnHeaders(3).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSState)
        Me.LVFiles.ColumnHeaders(4).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFAttr)
        Me.LVFiles.ColumnHeaders(5).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFSize)
        Me.LVFiles.ColumnHeaders(6).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFDate)
        Me.chkAll.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMchkAll)

        Me.SSTab1.TabPages.Item(CTABDiagnostics).Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabDiagnostics)
        frmLanguage.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMfrmLanguage)
        Me.chkNewCashDesk.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.ENewCashDesk)
        Me.cmdCreateQuickLaunchShorcut.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.AddShorcutTraceCompilation)
        Me.chkAutomaticUpdate.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.AutomaticUpdate)
        ' Only French gets a translated caption here; every other language keeps the designer text
        ' of the button.
        If GBasicGBGlobal_definst.GB.IsLanguageFrench Then
            cmdRepairRegistry.Text = "Réparer Autorisations Base Registre"
        End If
    End Sub

    '
    ' Load the combobox controls
    '
    Private Sub LoadCombolanguage()
        ' The language list needs GD for the language names, so without it the list stays empty.
        ' Setting Text selects the active language while bComponentsLoaded is still False, so
        ' nothing is saved.
        If (GD IsNot Nothing) Then
            lstLanguage.Items.Clear()
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTFRENCH))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTGERMAN))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTARABIC))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTITALIAN))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTTURKISH))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTPORTUGUESE))
            lstLanguage.Items.Add(GD.GetLanguageString(GData.GDeclaration.EListLanguage.LISTENGLISH))
            lstLanguage.Text = GBasicGBGlobal_definst.GB.Language
        End If
    End Sub

    '
    ' Load key
    '
    Private Sub LoadCashDeskKey()
        Dim LockKey As GBString

        LockKey = New GBString
        ' The label shows either the lock key or the 'cannot read serial number' message. The
        ' label text is then copied to the clipboard in either case.
        If (GBasicGBGlobal_definst.GB.LockKey(LockKey) = True) Then
            Me.lblKey.Text = LockKey.Value
        Else
            Me.lblKey.Text = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMCantReadSerialnumber)
        End If
        ' Any clipboard error, for example when another process holds the clipboard, is swallowed
        ' so the tab still opens. The True argument keeps the data on the clipboard after the form
        ' closes.
        Try
            Dim d As New DataObject
            d.SetData(DataFormats.Text, lblKey.Text)
            Clipboard.SetDataObject(d, True)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adds one row to the software list. The value column is added only for a non-empty value, so
    ''' such rows have a single sub-item, and GetAllDisplayString relies on that count to decide
    ''' whether to print ' : value'.
    ''' </summary>
    Private Sub AddPropertyValue(ByVal prop As String, ByVal value As String)
        Dim li As System.Windows.Forms.ListViewItem
        li = lstViewSoftware.Items.Add(prop)
        If Not String.IsNullOrEmpty(value) Then
            li.SubItems.Add(value)
        End If
    End Sub

    ''' <summary>
    ''' A blank separator row: ("", "") gives an item with only its empty name, printed as 60 spaces
    ''' by GetAllDisplayString.
    ''' </summary>
    Private Sub SkipLine()
        AddPropertyValue("", "")
    End Sub

    '
    ' Load softwares information
    '
    Private Sub LoadSoftwareInfo()
        ' The list is cleared and rebuilt in a fixed order on each visit to the tab: version,
        ' install date, key, auto-update, language and season, then issuing companies, cash desk
        ' and profile, a blank row, paths, network path, databases and finally control data.
        Dim CashDesk As GCashDesk = Nothing
        Dim LockKey As GBString = New GBString
        Dim ControlInfo As String = Nothing
        ' The LockKey result is ignored; when it fails the key row shows whatever LockKey.Value
        ' holds.
        GBasicGBGlobal_definst.GB.LockKey(LockKey)
        If GD IsNot Nothing Then
            CashDesk = GCashDesk.GetCurrentCashDesk
        End If

        Me.lstViewSoftware.Items.Clear()

        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSVersion), GBasicCS.GG7.GetAppInstallVersion())
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSInstallDate), GBasicCS.GG7.GetAppInstallDate())
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMtabKey), LockKey.Value)
        ' FlexibleAutomaticUpdate reads the Windows Run key at this moment; IIf picks the global
        ' yes or no message from it.
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.AutomaticUpdate), GUIGUIGlobal_definst.GU.Translator.GetGlobalMessage(CType(IIf(Me.FlexibleAutomaticUpdate, GUI.GDeclaration.EGGUIDglobalMessages.EGOUI, GUI.GDeclaration.EGGUIDglobalMessages.EGNON), GUI.GDeclaration.EGGUIDglobalMessages)))
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSActiveLanguage), GBasicGBGlobal_definst.GB.Language)
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSActiveSeason), GBasicGBGlobal_definst.GB.ActiveSeasonCode & " - " & GBasicGBGlobal_definst.GB.ActiveSeasonLabel)
        ' Init creates GGSD only when GD is set, so GD.CompanyCode is available inside this block.
        If GGSD IsNot Nothing AndAlso GGSD.bSDControl Then
            Dim domainsList As Short()
            Dim IssuingCompany As GACSkiCompany
            domainsList = GACSkiPool.GetAllEmitDomain(GD.CompanyCode.Value)
            ' Only the first domain that Find resolves gets the issuing-company label; later ones
            ' get a single-space label so they read as continuation rows. With domains 3 and 5,
            ' where 3 is not found, domain 5 takes the label.
            If domainsList.Length > 0 Then
                Dim bFirstSdLine As Boolean = True
                For Each domaine As Short In domainsList
                    Dim SkiD As GACSkiDomain
                    SkiD = New GACSkiDomain
                    If SkiD.Find(domaine) = True Then
                        If bFirstSdLine Then
                            AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EIssuingCompany), SkiD.SDLabel & " (" & SkiD.SDCompanyID & ")")
                            bFirstSdLine = False
                        Else
                            AddPropertyValue(" ", SkiD.SDLabel & " (" & SkiD.SDCompanyID & ")")
                        End If
                    End If
                Next
            End If
            ' Server and database of the issuing company are kept in ControlInfo and written only
            ' at the very end of the list, after the databases.
            IssuingCompany = New GACSkiCompany
            If IssuingCompany.Find(GD.CompanyCode) Then
                ControlInfo = IssuingCompany.DAZServer.Value & "  (" & IssuingCompany.DAZDatabase.Value & ")"
            End If
        End If
        If (CashDesk IsNot Nothing) Then
            ' A cash desk exists only when GD was initialised; otherwise the else branch shows the
            ' unknown-cash-desk message instead.
            AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSCashDesk), CashDesk.Code.Value & " - " & CashDesk.Label.Value)
            Dim profile = GSiteProfile.FindProfileOfCurrentCashDesk()
            If profile IsNot Nothing Then
                AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.SiteProfile), profile.Code & " - " & profile.Label)
            End If
        Else
            AddPropertyValue(GetMessage(EMessage.EMlblSCashDesk), GetMessage(EMessage.UnknownCashDesk))
        End If

        SkipLine()

        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSG7PATH), GBasicGBGlobal_definst.GB.G7Path)
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSGPATH), GBasicGBGlobal_definst.GB.GPath)
        AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSGCurrentPATH), GBasicGBGlobal_definst.GB.GCurrentPath)
        If GD IsNot Nothing Then
            AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblSGSharedPATH), GD.GSharedPath)
        End If

        ' Display path of current cashdesk
        If CashDesk IsNot Nothing Then
            ' The network path row appears only when the cash desk has a non-empty path.
            If CashDesk.NetworkPath.Value <> "" Then
                AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.NetworkPath), CashDesk.NetworkPath.Value)
            End If

            ' DTA, Stock, GrCl and Sale are listed for every known cash desk; Account and
            ' Invoicing are added only when the cash desk is central.
            Dim databases = New List(Of DBInfo)

            databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.DTA, GDta.GGDta.GetDatabaseConfigurator))
            databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.Stock, GStock.GGStock.GetDatabaseConfigurator))
            databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.GrCl, New GGCLient.GGCGlobal().GGC))
            databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.Sale, New GSale.GSLGlobal().GSL))

            If CashDesk IsNot Nothing AndAlso CashDesk.IsCentral Then
                databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.Account, New GAccount.GAGlobal().GA))
                databases.Add(New DBInfo(GData.GDeclaration.EDatabaseDescriptor.Invoicing, New GInvoicing.GIGlobal().GI))
            End If

            ' Each database gives one row of name and connection text, plus a second row labelled
            ' 'name (Photo)' when it has a photo path.
            For Each database In databases
                AddPropertyValue(database.Name, database.Db)
                If database.HasPhotoPath Then
                    Dim str As String
                    str = database.Name + " (" & GGlobal.MMessage.FindMessage(MyDomain, EMessage.Photo) & ")"
                    AddPropertyValue(str, database.PhotoPath)
                End If
            Next
        End If

        If Not String.IsNullOrEmpty(ControlInfo) Then
            AddPropertyValue(GGlobal.MMessage.FindMessage(MyDomain, EMessage.ControlData), ControlInfo)
        End If

        ' Column 0 fits its longest text and column 1 takes the rest minus 25 pixels: a 600-pixel
        ' list with a 200-pixel first column gets a 375-pixel value column.
        lstViewSoftware.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        lstViewSoftware.Columns(1).Width = lstViewSoftware.Width - lstViewSoftware.Columns(0).Width - 25

    End Sub

    '
    ' Load files Information
    '
    Private Sub LoadFilesInfo()
        ' The first letter of each node key names the group (S messages, T data, M models) and the
        ' two-letter child keys pick the folder in TVFiles_ClickEvent. Node insertion order also
        ' sets the 1-based indexes that export-all walks.
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        LastLevelFiles = -1
        Me.TVFiles.Nodes.Clear()
        Me.TVFiles.Nodes.Add(, , "S", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFMessages))
        Me.TVFiles.Nodes.Add(, , "T", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFData))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TA", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFAdmin))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TB", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFLocalDB))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TN", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFLocalINI))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TD", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFDB))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TI", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFINI))
        Me.TVFiles.Nodes.Add("T", MSComctlLib.TreeRelationshipConstants.tvwChild, "TW", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFWordDB))
        Me.TVFiles.Nodes.Add(, , "M", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFModels))
        Me.TVFiles.Nodes.Add("M", MSComctlLib.TreeRelationshipConstants.tvwChild, "MA", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFAdmin))
        Me.TVFiles.Nodes.Add("M", MSComctlLib.TreeRelationshipConstants.tvwChild, "MB", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFLocalDB))
        Me.TVFiles.Nodes.Add("M", MSComctlLib.TreeRelationshipConstants.tvwChild, "MN", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFLocalINI))
        Me.TVFiles.Nodes.Add("M", MSComctlLib.TreeRelationshipConstants.tvwChild, "MD", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFDB))
        Me.TVFiles.Nodes.Add("M", MSComctlLib.TreeRelationshipConstants.tvwChild, "MI", GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMlblFINI))


        ' Selecting S and calling the click handler directly shows the message files at once;
        ' LastLevelFiles = -1 guarantees that call reloads.
        Me.TVFiles.SelectedItem = Me.TVFiles.Nodes.Item("S")
        TVFiles_ClickEvent(TVFiles, New EventArgs)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    '
    ' Export data to files
    '
    Private Sub cmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click
        Dim path As String
        Dim FileLine As StreamWriter
        Dim bOk As Boolean
        Dim bExist As Boolean
        Dim Line As GBString
        Dim i As Integer
        Dim column As MSComctlLib.ColumnHeader
        Dim item As MSComctlLib.ListItem
        Dim j As Integer
        Dim subText As String
        Dim BasicFile As GBasicFile

        bOk = True
        Line = New GBString
        BasicFile = New GBasicFile
        ' The default file name is INFO_<computer name>.csv in the temp folder; the dialog lets
        ' the user change it.
        path = "INFO_" & GBasicGBGlobal_definst.GB.FSystem.GetComputerName & ".csv"
        path = GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.FSystem.GetTempDir(), path)
        Dim efd As New SaveFileDialog()
        efd.FileName = path
        efd.CheckPathExists = True
        If efd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If bOk Then
                BasicFile.Path = efd.FileName
                bExist = BasicFile.IsAccessible(False)
                ' bOk holds 'the user answered No'. The write below runs when bOk is False, that
                ' is when the file is new or the user answered Yes to the existing-file question;
                ' answering No leaves the file untouched.
                If bExist Then
                    bOk = GUI.GMessageBox.Question(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMmsgFileExist), GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMmsgtitleFileExist), MsgBoxStyle.YesNo) = MsgBoxResult.No
                Else
                    bOk = False
                End If
                If bOk = False Then
                    path = efd.FileName
                    Try
                        ' The writer opens in append mode with Unicode encoding, so an existing
                        ' file gets new rows at its end. If it cannot be opened the export ends
                        ' silently.
                        FileLine = New StreamWriter(path, True, System.Text.Encoding.Unicode)
                    Catch ex As Exception
                        Exit Sub
                    End Try
                    bOk = True
                    If bOk Then
                        ' The header row is written only for a new file, so appending to an
                        ' existing export does not repeat it.
                        If Not bExist Then
                            For Each column In LVFiles.ColumnHeaders
                                If column IsNot Nothing Then
                                    Line.Value = Line.Value & ";" & column.Text
                                End If
                            Next column
                            ' Each column text was prefixed with ';', and Mid(…, 2) drops the
                            ' leading one: 'File', 'Version' and 'State' give
                            ' 'File;Version;State'.
                            Line.Value = Mid(Line.Value, 2)
                            FileLine.WriteLine(Line.Value)
                        End If
                        ' With chkAll checked, i walks every tree node by 1-based index, selecting
                        ' it and calling the click handler to refill LVFiles before its rows are
                        ' written. Group nodes T and M match no folder and add no rows. With
                        ' chkAll unchecked, the current list is written once and the loop exits at
                        ' its bottom.
                        i = 0
                        Do
                            If Me.chkAll.CheckState = CheckState.Checked Then
                                i = i + 1
                                If i > TVFiles.Nodes.Count Then Exit Do
                                TVFiles.Nodes.Item(i).Selected = True
                                TVFiles_ClickEvent(TVFiles, New EventArgs)
                            End If
                            For Each item In LVFiles.ListItems
                                If item IsNot Nothing Then
                                    Line.Value = item.Text
                                    j = 1
                                    ' Subitems are read from 1 up to the last column; an empty or
                                    ' unreadable one is written as an empty field, so every row has
                                    ' one field per column.
                                    Do
                                        If j >= LVFiles.ColumnHeaders.Count Then Exit Do
                                        subText = ""
                                        Try
                                            subText = item.SubItems(j)
                                        Catch ex As Exception
                                        End Try
                                        Line.Value = Line.Value & ";" & subText
                                        j = j + 1
                                    Loop
                                    FileLine.WriteLine(Line.Value)
                                End If 'item is nothing
                            Next item
                            If Me.chkAll.CheckState = CheckState.Unchecked Then Exit Do
                        Loop
                    End If
                    ' The success message is shown after closing even when no rows were written.
                    FileLine.Flush()
                    FileLine.Close()
                    FileLine.Dispose()
                    GUI.GMessageBox.Exclamation(GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMmsgExportOK), GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMmsgTitleExportOK))
                End If
            End If
        End If

    End Sub

    '
    ' Launch the ODBC Panel
    '
    Private Sub cmdODBCPanel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdODBCPanel.Click

        ' Shell starts the ODBC data-source control panel applet through rundll32 and returns
        ' without waiting for it.
        Call Shell("rundll32.exe shell32.dll,Control_RunDLL odbccp32.cpl", AppWinStyle.NormalFocus)
    End Sub

    '
    ' Quit Button
    '
    Private Sub cmdQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuit.Click
        Me.Close()
    End Sub

    '
    ' Call the Windows Control Panel
    '
    Private Sub cmdSysInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSysInfo.Click
        ' Same approach for the system properties applet.
        Call Shell("rundll32.exe shell32.dll,Control_RunDLL sysdm.cpl", AppWinStyle.NormalFocus)
    End Sub

    '
    ' Form Loading
    '
    Private Sub frmInfo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Init the program with the dll and initdll
        If Not Init() Then
            ' End terminates the whole application at once, so no other form code runs after a
            ' failed Init.
            MsgBox("Erreur lors de l'initialisation de GUIInfo")
            End
        End If

        ' Load cash desk DTA version
        DTAVer = getNextDTAVersion()

        ' The icon and every caption below need the objects created by Init.
        Me.Icon = GGPLApplication_definst.GetApplicationIcon(GPLApplication.ApplicationEnum.GIconInfo)

        LoadMessages()
        LoadCombolanguage()

        ' Setting Checked here raises CheckedChanged, but bComponentsLoaded is still False, so the
        ' cash-desk type is not written and shortcuts are not rebuilt. The same holds for the
        ' auto-update checkbox below.
        Me.chkNewCashDesk.Checked = GGBasic.IsNewCashDesk

        Me.chkAutomaticUpdate.Checked = Me.FlexibleAutomaticUpdate

        ' The repair-services button is shown only in repair mode and when GD exists, since its
        ' handler calls GD.RepairServices.
        Me.cmdRepairServices.Visible = IsModeRepair And GD IsNot Nothing

        ShowGdiQuota()

        ' From here on the handlers act on user changes.
        bComponentsLoaded = True
        ' Non-administrators lose the language tab entirely, removed from TabPages rather than
        ' hidden.
        If Not GBasicCS.Tool.IsUserAdministrator() Then
            Me.SSTab1.TabPages.Remove(_TabLanguage)
        End If
        ' Set Active Tab to State
        Me.SSTab1.SelectedIndex = CTABSoftware
        ' The handler is called explicitly because no change event fires when SelectedIndex
        ' already equals CTABSoftware. If the event did fire, the list is simply rebuilt a second
        ' time, since LoadSoftwareInfo clears it first.
        SSTab1_SelectedIndexChanged(SSTab1, New EventArgs)
    End Sub

    '
    ' Put a new Serial Number in the registry
    '
    Private Sub Label1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.DoubleClick
        Dim SerialNumber As String
        Dim RegUser As RegistryKey

        ' Randomize seeds from Timer, the seconds since midnight. Rnd is in [0, 1), so the new
        ' serial number is a whole number from 1 to about 100,000,000.
        Randomize(Microsoft.VisualBasic.Timer)
        SerialNumber = CStr(CInt(100000000 * Rnd() + 1))
        ' The key under HKEY_USERS\.Default is opened writable. If it is missing, a message is
        ' shown and nothing is written.
        RegUser = Registry.Users.OpenSubKey(".Default\Software\IXNOREL", True)

        If RegUser Is Nothing Then
            MsgBox("Key not found in registry. Please reinstall G7")
            Exit Sub
        End If

        RegUser.SetValue("LockKey", SerialNumber)
        RegUser.Close()
        Dim LockKey As GBString = New GBString()
        ' The label is refreshed through GB.LockKey, so it shows what the shared library now reads
        ' rather than the raw random number.
        If GBasicGBGlobal_definst.GB.LockKey(LockKey) = True Then lblKey.Text = LockKey.Value
    End Sub

    '
    ' Delete Serial number in the registry
    '
    Private Sub Label2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label2.DoubleClick
        ' Deletes the LockKey value from the same HKEY_USERS\.Default key. The Init result is
        ' overwritten by the Delete result, and the label is refreshed only when the delete
        ' succeeds and the key can be read again.
        Dim Reg As GRegistry
        Dim LockKey As GBString
        Dim Success As Boolean
        Reg = New GRegistry
        LockKey = New GBString

        ' Init the Reg Object
        Success = Reg.Init(GBasic.GDeclaration.HKEY_REGISTRY.HKEY_USERS, ".Default\Software\IXNOREL\")

        ' Delete the Lockey Value in the IXNOREL Path
        Success = Reg.Delete("LockKey")

        ' Reload the Lock/Serial Number from the IXNOREL Path
        If Success = True Then
            If GBasicGBGlobal_definst.GB.LockKey(LockKey) = True Then
                lblKey.Text = LockKey.Value
            End If
        End If
    End Sub

    '
    ' Change the Language of the System and Reload the toolbars
    '
    Private Sub lstLanguage_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLanguage.SelectedIndexChanged
        ' Shortcuts are deleted before the language is switched and recreated after the labels are
        ' updated, so the recreated set is built under the new language. The localized-text cache
        ' is reset before LoadMessages so the captions are not served from the old language.
        If bComponentsLoaded Then
            Me.Cursor = Cursors.WaitCursor
            GUI.GShortcut.DeleteAllShortcuts()
            GBasicGBGlobal_definst.GB.Language = lstLanguage.Text
            GBasicGBGlobal_definst.GB.SaveLanguageInConfig()

            ' Force Cache reload
            Skidata.Internationalization.LocalizedText.MyInstance.ResetCache()
            LoadMessages()
            If GD IsNot Nothing Then
                GD.UpdateSystemLabelsWhenLanguageHasChanged()
            End If
            GUI.GShortcut.CreateAllShortcuts()
            Me.Cursor = Cursors.Default
        End If
    End Sub

   Private Sub chkNewCashDesk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNewCashDesk.CheckedChanged
        ' Same delete, change and recreate shortcut sequence as the language change, applied to
        ' the cash-desk type.
        If bComponentsLoaded Then
            Me.Cursor = Cursors.WaitCursor
            GUI.GShortcut.DeleteAllShortcuts()
            GBasicCS.GG7.SetCashDeskType(chkNewCashDesk.Checked)
            GUI.GShortcut.CreateAllShortcuts()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the Installation key is missing or its SetupType differs from 'Sale'.
    ''' String.Compare is case-sensitive, so 'sale' also counts as central.
    ''' </summary>
    Private Function IsCentral() As Boolean
        Dim RegApp As RegistryKey

        RegApp = Registry.Users.OpenSubKey(".Default\Software\IXNOREL\Installation")
        If RegApp Is Nothing Then
            IsCentral = True
        Else
            IsCentral = String.Compare(CStr(RegApp.GetValue("SetupType", "")), "Sale") <> 0
        End If
    End Function

    '
    ' Sort the files list on the clicked column
    '
    Private Sub LVFiles_ColumnClick(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComctlLib.ListViewEvents_ColumnClickEvent) Handles LVFiles.ColumnClick
        ' Column header Index is 1-based and SortKey 0-based, so clicking the fifth header (Size)
        ' sorts on key 4. The order toggles on every click, even when moving to a different
        ' column.
        Me.LVFiles.SortKey = eventArgs.columnHeader.Index - 1
        Me.LVFiles.SortOrder = IIf(Me.LVFiles.SortOrder = MSComctlLib.ListSortOrderConstants.lvwAscending, MSComctlLib.ListSortOrderConstants.lvwDescending, MSComctlLib.ListSortOrderConstants.lvwAscending)
    End Sub

    '
    ' Load the content of the selected tab
    '
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged

        ' Only the Key, Software and Files tabs load data; the Windows, ODBC and Diagnostics pages
        ' have no work here. The Key tab reloads, and so recopies the key to the clipboard, on
        ' every visit.
        If bComponentsLoaded Then
            Select Case Me.SSTab1.SelectedIndex
                Case CTABKey
                    LoadCashDeskKey()
                Case CTABSoftware
                    LoadSoftwareInfo()
                Case CTABWindows
                Case CTABODBC
                Case CTABFiles
                    LoadFilesInfo()
                Case CTABDiagnostics
            End Select
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim ss As String
        Dim DongleId As Double
        Dim CompanyId As Short
        Dim bStandAlone As Boolean
        ' The caption is reassigned only when the date or time text has changed from the current
        ' one.
        ss = Me.Title & " - " & CStr(Today) & " - " & CStr(TimeOfDay)
        If ss <> Me.Text Then
            Me.Text = ss
        End If
        ' The dongle is polled only while the Key tab is shown. Without a dongle id the frame is
        ' hidden; with one, a standalone dongle checks option 0 and any other checks option 1.
        If Me.SSTab1.SelectedIndex = CTABKey Then
            If GBasicGBGlobal_definst.GB.Dongle.GetDongleId(DongleId) Then
                Me.fraDongle.Visible = True
                Me.txtDongleID.Text = CStr(DongleId)
                If GBasicGBGlobal_definst.GB.Dongle.ReadDongle(CompanyId, bStandAlone) Then
                    Me.txtCompanyID.Text = CStr(CompanyId)
                    If bStandAlone Then
                        Me.optDongleType(0).Checked = True
                    Else
                        Me.optDongleType(1).Checked = True
                    End If
                Else
                    ' If the dongle id is read but the dongle data is not, the company shows '???'
                    ' and both options are cleared.
                    Me.txtCompanyID.Text = "???"
                    Me.optDongleType(0).Checked = False
                    Me.optDongleType(1).Checked = False
                End If
            Else
                Me.fraDongle.Visible = False
            End If
        End If
    End Sub

    '
    ' User clicks on one branch of the tree
    '
    Private Sub TVFiles_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TVFiles.ClickEvent
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        If TVFiles.Nodes.Count > 0 Then
            ' The list reloads only when the selected node differs from the one last shown.
            ' Clicking or pressing a key on the same node keeps the current list and its sort.
            If LastLevelFiles <> TVFiles.SelectedItem.Index - 1 Then
                ' Each reload resets sorting to the file-name column, ascending, whatever column
                ' the user last sorted on.
                LVFiles.Sorted = True
                LVFiles.SortKey = 0
                LVFiles.SortOrder = MSComctlLib.ListSortOrderConstants.lvwAscending
                LastLevelFiles = TVFiles.SelectedItem.Index - 1
                LVFiles.ListItems.Clear()
                ' The first key letter picks the group and the full key picks the folder and
                ' pattern. Parent nodes T and M match no inner case and so leave the list empty
                ' after the Clear above.
                Select Case Microsoft.VisualBasic.Left(TVFiles.SelectedItem.Key, 1)
                    Case "S"
                        ' Message files are the *.MDB files in the Message folder under G7Path.
                        DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "Message"), "*.MDB")
                    Case "T"
                        Select Case TVFiles.SelectedItem.Key
                            Case "TA"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GCurrentPath, "Admin"), "*.*")
                            Case "TB"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GLocalPath, "LocalDB"), "*.*")
                            Case "TN"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GLocalPath, "LocalINI"), "*.INI")
                            Case "TD"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GPath, "DB"), "*.*")
                            Case "TI"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.GPath, "INI"), "*.INI")
                            Case "TW"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "WorkDB"), "*.*")
                        End Select
                    Case "M"
                        Select Case TVFiles.SelectedItem.Key
                            Case "MA"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "ModelAdmin"), "*.*")
                            Case "MB"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "ModelLocalDB"), "*.*")
                            Case "MN"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "ModelLocalINI"), "*.INI")
                            Case "MD"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "ModelDB"), "*.*")
                            Case "MI"
                                DisplayFilesInfo(GBasicGBGlobal_definst.GB.ConcatDirectoryFile(GBasicGBGlobal_definst.GB.G7Path, "ModelINI"), "*.INI")
                        End Select
                End Select
            End If
        End If
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub TVFiles_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComctlLib.ITreeViewEvents_KeyUpEvent) Handles TVFiles.KeyUpEvent
        ' Reruns the click handler so keyboard navigation in the tree refreshes the list; the
        ' LastLevelFiles check makes unchanged selections a no-op.
        TVFiles_ClickEvent(TVFiles, New EventArgs)
    End Sub

    '
    ' Display file information
    '
    Private Function DisplayFileInfo(ByRef BasicFile As GBasicFile, Optional ByRef NecessaryVersion As String = "") As Object
        ' Adds one row per file. Format '<' lowercases the name, and it is switched to upper case
        ' with '>' only when a required version is given and differs from the file's own.
        ' DisplayFilesInfo passes no required version, so column 2 stays empty for files that
        ' exist.
        Dim item As MSComctlLib.ListItem
        Dim FileDateTime As GBDate = New GBDate
        Dim aVersion As String
        Dim aNecessaryVersion As String
        Dim aAttrib As String

        item = LVFiles.ListItems.Add(, , BasicFile.GetName())
        If Not item Is Nothing Then
            item.Text = Microsoft.VisualBasic.Compatibility.VB6.Format(item.Text, "<")
            If BasicFile.IsAccessible(False) Then
                aVersion = BasicFile.GetVersionNumber()
                item.SubItems(1) = Trim(aVersion)
                aNecessaryVersion = ""
                If NecessaryVersion <> "" Then
                    If aVersion <> NecessaryVersion Then
                        aNecessaryVersion = NecessaryVersion
                        item.Text = Microsoft.VisualBasic.Compatibility.VB6.Format(item.Text, ">")
                    End If
                End If
                item.SubItems(2) = Trim(aNecessaryVersion)

                aAttrib = ""
                ' Attribute letters are appended in the fixed order R, H, A, S: a read-only
                ' archived file shows 'RA'.
                If BasicFile.IsReadOnly() Then aAttrib = aAttrib & "R"
                If BasicFile.IsHidden() Then aAttrib = aAttrib & "H"
                If BasicFile.IsArchive() Then aAttrib = aAttrib & "A"
                If BasicFile.IsSystem() Then aAttrib = aAttrib & "S"
                item.SubItems(3) = aAttrib

                ' The pattern groups digits by threes with spaces and Trim drops unused leading
                ' positions, so 1234567 bytes shows as '1 234 567'.
                item.SubItems(4) = Trim(Microsoft.VisualBasic.Compatibility.VB6.Format(BasicFile.GetSize, "### ### ### ### ##0"))
                FileDateTime = BasicFile.GetFileDateTime()
                item.SubItems(5) = FileDateTime.DateTimeFormatString()
            Else
                ' A file that cannot be accessed shows 'not found' as its version; column 2 shows
                ' the required version if one was given, otherwise 'not found' again.
                item.SubItems(1) = GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMerrNotFound)
                item.SubItems(2) = IIf(NecessaryVersion <> "", NecessaryVersion, GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMerrNotFound))
            End If
        End If

        DisplayFileInfo = Nothing
    End Function

    '
    ' Display selected file or all files
    '
    Private Function DisplayFilesInfo(ByRef path As String, ByRef Search As String) As Object
        ' Lists every file in path matching Search by calling FindNextFile until it returns
        ' Nothing; each file becomes one LVFiles row. The function always returns Nothing.
        Dim FSystem As GBasic.GDirectory
        Dim BasicFile As GBasicFile
        FSystem = New GDirectory
        FSystem.Root = path
        BasicFile = FSystem.FindFirstFile(Search)
        Do While Not BasicFile Is Nothing
            DisplayFileInfo(BasicFile)
            BasicFile = FSystem.FindNextFile
        Loop
        DisplayFilesInfo = Nothing
    End Function

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The text is printed in a monospaced font so the 60-character padding in
        ' GetAllDisplayString lines up the values.
        GUI.GGUI.PrintText(GetAllDisplayString(), New Font("Courier New", 10), "", True)
        Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Writes the same text that Print uses. File.WriteAllText replaces any existing file with that
    ''' name.
    ''' </summary>
    Private Sub cmdSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAs.Click
        Dim dlg As New SaveFileDialog()
        dlg.Filter = "(*.txt)|*.txt"
        dlg.FilterIndex = 1
        dlg.CheckPathExists = True
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Save data to file
            File.WriteAllText(dlg.FileName, GetAllDisplayString())
            dlg = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds a report from the software list only: a header underlined with '=' of equal length,
    ''' then one line per row. Each name is padded to 60 characters and followed by ' : value' when
    ''' the row has one, so 'Active language' plus 'French' gives the name, 45 spaces, then ' :
    ''' French'.
    ''' </summary>
    Private Function GetAllDisplayString() As String
        Dim builder As StringBuilder = New StringBuilder()
        Dim header As String = GGPLApplication_definst.GetProductName() & " - " & GGlobal.MMessage.FindMessage(MyDomain, EMessage.EMCaption) & " " & GBasicCS.GG7.GetAppInstallVersion()
        builder.Append(header + vbCrLf + (New String("="c, header.Length)) + vbCrLf + vbCrLf)

        For Each lv As ListViewItem In lstViewSoftware.Items

            builder.Append(lv.Text.PadRight(60))
            If lv.SubItems IsNot Nothing AndAlso lv.SubItems.Count = 2 Then
                Dim value As String = lv.SubItems(1).Text
                If value <> "" Then
                    builder.Append(" : " & value)
                End If
            End If
            builder.AppendLine()
        Next
        GetAllDisplayString = builder.ToString
    End Function

    Private Sub cmdCreateQuickLaunchShorcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateQuickLaunchShorcut.Click
        Dim exePath As String = System.IO.Path.Combine(GGBasic.GetExePath, "GuiTraceCompilation.exe")
        ' Windows version 6.1 and later take the first branch: 6.1 or 10.0 match, 6.0 or 5.1 fall
        ' to the Quick Launch branch.
        If (System.Environment.OSVersion.Version.Major = 6 And System.Environment.OSVersion.Version.Minor >= 1) Or (System.Environment.OSVersion.Version.Major > 6) Then
            Try
                ' After the instruction message, Explorer opens with GuiTraceCompilation.exe
                ' selected so the user can pin it to the taskbar by hand.
                MsgBox(GGlobal.MMessage.FindMessage(MyDomain, EMessage.msgPinTaskBar))
                Process.Start("explorer.exe", "/select,""" + exePath + """")
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        Else
            ' XP case

            Dim ShortcutName As String
            Dim ShortcutFolder As String
            Dim ShortcutPath As String

            ShortcutName = GGlobal.MMessage.FindMessage(MyDomain, EMessage.TraceCompilationShorcutDescription)
            ' The shortcut goes into the Quick Launch folder under the roaming application-data
            ' folder, which is created first when missing. The translated description becomes the
            ' .lnk file name.
            ShortcutFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft\Internet Explorer\Quick Launch")
            ShortcutPath = System.IO.Path.Combine(ShortcutFolder, ShortcutName) + ".lnk"

            Try
                If Not Directory.Exists(ShortcutFolder) Then
                    Directory.CreateDirectory(ShortcutFolder)
                End If

                Using link As ShellLink = New ShellLink()
                    link.Target = exePath
                    link.Save(ShortcutPath)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the machine-wide Run key under HKEY_LOCAL_MACHINE. Opening it writable needs
    ''' administrator rights, so the setter below can throw for other users.
    ''' </summary>
    Private ReadOnly Property GetWindowsRunKey(ByVal writable As Boolean) As RegistryKey
        Get
            Return Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", writable)
        End Get
    End Property

    ''' <summary>
    ''' Reads as enabled whenever a FlexibleUpdate value exists in the Run key, whatever its
    ''' content. Enabling writes the quoted updater path followed by ' batch' so Windows starts
    ''' GUICheckUpdate.exe with that argument at logon; disabling deletes the value.
    ''' </summary>
    Private Property FlexibleAutomaticUpdate() As Boolean
        Get
            Using key As RegistryKey = GetWindowsRunKey(False)
                Return key.GetValue(RegValueFlexibleUpdate) IsNot Nothing
            End Using
        End Get
        Set(ByVal value As Boolean)
            Using key As RegistryKey = GetWindowsRunKey(True)
                If value Then
                    Dim exePath As String = System.IO.Path.Combine(GGBasic.GetExePath, "GUICheckUpdate.exe")
                    key.SetValue(RegValueFlexibleUpdate, """" + exePath + """ batch")
                Else
                    key.DeleteValue(RegValueFlexibleUpdate)
                End If
            End Using
        End Set
    End Property

    ''' <summary>
    ''' Name of the Run-key value shared by the getter and setter of FlexibleAutomaticUpdate.
    ''' </summary>
    Const RegValueFlexibleUpdate = "FlexibleUpdate"

    Private Sub chkAutomaticUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutomaticUpdate.CheckedChanged
        ' The registry is written only after load, so the initial Checked assignment in
        ' frmInfo_Load does not rewrite the Run key.
        If bComponentsLoaded Then
            Me.FlexibleAutomaticUpdate = chkAutomaticUpdate.Checked
        End If
    End Sub

    Private Sub cmdRepairServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepairServices.Click
        ' GD is set whenever this button is visible, since frmInfo_Load shows it only then. On
        ' failure the error held by GB is displayed.
        If System.Windows.Forms.MessageBox.Show("Confirm repair?", "Repair Services", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Dim bResult = GD.RepairServices()
            Me.Cursor = Cursors.Default
            If bResult Then
                System.Windows.Forms.MessageBox.Show("Repair done", "Repair Services")
            Else
                GUI.GErrorMessage.Display(GBasicGBGlobal_definst.GB.Error, True, "", "", Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads Version from the VersionDTA section of GPath\ini\Guidta.ini. It returns empty when
    ''' that equals NEXT_DTA_VERSION, and NEXT_DTA_VERSION otherwise, including when the entry
    ''' cannot be read. For example, Version=9 gives "10" and Version=10 gives "".
    ''' </summary>
    Private Function getNextDTAVersion() As String
        Dim nextVersion As String = String.Empty
        Dim dtaIniPath As String = GBasicGBGlobal_definst.GB.GPath + "\ini\Guidta.ini"
        Dim dtaConfig As GConfig = New GConfig
        dtaConfig.Init(dtaIniPath)
        If dtaConfig.ReadString("VersionDTA", "Version", "", nextVersion, False) Then
            If nextVersion = NEXT_DTA_VERSION Then
                nextVersion = String.Empty
            Else
                nextVersion = NEXT_DTA_VERSION
            End If
        Else
            nextVersion = NEXT_DTA_VERSION
        End If
        Return nextVersion
    End Function

    Private Sub cmdRepairRegistry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepairRegistry.Click
        ' The GDI label is refreshed only after the permission change succeeds; any exception is
        ' shown by its message alone.
        Try
            GGBasic.SetRegistryFullControl()
            Me.ShowGdiQuota()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ShowGdiQuota()
        ' Shows the GDI handle quota as reported by GGBasic; it is called once at load and again
        ' after a registry repair.
        lblGdiQuota.Text = "GDI Quota: " & GGBasic.GetGDIProcessHandleQuota()
    End Sub

End Class
