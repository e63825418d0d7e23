' Replacement for the maker's data library (GData): the site's data read from <GPath>\DB\G7Data.ini
' (company, cash desks, site profiles, databases), and a plain stand-in for repairing the Windows
' services.
Imports GBasic

Namespace GData

    Public Class GDeclaration
        Public Enum EListLanguage
            LISTFRENCH
            LISTGERMAN
            LISTARABIC
            LISTITALIAN
            LISTTURKISH
            LISTPORTUGUESE
            LISTENGLISH
        End Enum

        Public Enum EDatabaseDescriptor
            DTA
            Stock
            GrCl
            Sale
            Account
            Invoicing
        End Enum
    End Class

    Public Class GDGlobal
        Friend Shared ReadOnly Instance As New GGData

        Public ReadOnly Property GD() As GGData
            Get
                Return Instance
            End Get
        End Property
    End Class

    Public Class GGData
        Friend Config As New GConfig
        Public ReadOnly CompanyCode As New GBString

        Public Function Init() As Boolean
            Config = New GConfig
            Config.Init(GBGlobal.Instance.ConcatDirectoryFile(GBGlobal.Instance.GPath, "DB\G7Data.ini"))
            Config.ReadString("Company", "Code", "", CompanyCode.Value, False)
            Return File.Exists(Config.FileName)
        End Function

        Friend Function Setting(ByVal section As String, ByVal key As String) As String
            Return Config.Value(section, key)
        End Function

        Public Function GetLanguageString(ByVal language As GDeclaration.EListLanguage) As String
            Return {"French", "German", "Arabic", "Italian", "Turkish", "Portuguese", "English"}(language)
        End Function

        Public ReadOnly Property GSharedPath() As String
            Get
                Return GBGlobal.Instance.PathFromConfig("GSharedPath")
            End Get
        End Property

        ' Stand-in for repairing the Windows services: it needs the shared folder.
        Public Function RepairServices() As Boolean
            If Directory.Exists(GSharedPath) Then Return True
            GBGlobal.Instance.Error = "Shared folder not found: " & GSharedPath
            Return False
        End Function

        Public Sub UpdateSystemLabelsWhenLanguageHasChanged()
            Config.WriteString("SystemLabels", "Language", GBGlobal.Instance.Language)
        End Sub
    End Class

    ' [CashDesk CODE] Label Computer NetworkPath Central Profile
    Public Class GCashDesk
        Public ReadOnly Code As New GBString
        Public ReadOnly Label As New GBString
        Public ReadOnly NetworkPath As New GBString
        Public IsCentral As Boolean
        Friend Profile As String

        ' The cash desk whose Computer is this machine, else Nothing.
        Public Shared Function GetCurrentCashDesk() As GCashDesk
            Dim data As GGData = GDGlobal.Instance
            For Each section As String In data.Config.Sections()
                If section.StartsWith("CashDesk ", StringComparison.OrdinalIgnoreCase) AndAlso String.Compare(data.Setting(section, "Computer"), Environment.MachineName, True) = 0 Then
                    Dim result As New GCashDesk
                    result.Code.Value = section.Substring(9).Trim()
                    result.Label.Value = data.Setting(section, "Label")
                    result.NetworkPath.Value = data.Setting(section, "NetworkPath")
                    result.IsCentral = data.Setting(section, "Central") = "1"
                    result.Profile = data.Setting(section, "Profile")
                    Return result
                End If
            Next
            Return Nothing
        End Function
    End Class

    ' [SiteProfile CODE] Label
    Public Class GSiteProfile
        Public Code As String
        Public Label As String

        Public Shared Function FindProfileOfCurrentCashDesk() As GSiteProfile
            Dim cashDesk As GCashDesk = GCashDesk.GetCurrentCashDesk()
            If cashDesk Is Nothing OrElse Not GDGlobal.Instance.Config.HasSection("SiteProfile " & cashDesk.Profile) Then Return Nothing
            Return New GSiteProfile With {.Code = cashDesk.Profile, .Label = GDGlobal.Instance.Setting("SiteProfile " & cashDesk.Profile, "Label")}
        End Function
    End Class

    ' What the configurator of a database says of it: [Database NAME] Server Database PhotoPath
    Public Class GDatabaseConfigurator
        Public ReadOnly Server As String
        Public ReadOnly Database As String
        Public ReadOnly PhotoPath As String

        Public Sub New(ByVal descriptor As GDeclaration.EDatabaseDescriptor)
            Dim section As String = "Database " & descriptor.ToString()
            Server = GDGlobal.Instance.Setting(section, "Server")
            Database = GDGlobal.Instance.Setting(section, "Database")
            PhotoPath = GDGlobal.Instance.Setting(section, "PhotoPath")
        End Sub
    End Class

End Namespace
