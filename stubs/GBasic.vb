' Replacement for the maker's basic library (GBasic): the installation's paths and settings read from
' <G7Path>\G7.ini, INI files, message texts, files and folders, the lock key in the registry, and a
' plain stand-in for the dongle device (G7.ini [Dongle]).
Imports Microsoft.Win32
Imports Skidata.Internationalization

Namespace GBasic

    Public Class GDeclaration
        Public Enum HKEY_REGISTRY
            HKEY_USERS = &H80000003
        End Enum
    End Class

    Public Class GBGlobal
        Friend Shared ReadOnly Instance As New GGBasic

        Public ReadOnly Property GB() As GGBasic
            Get
                Return Instance
            End Get
        End Property
    End Class

    Public Class GBString
        Public Value As String = ""
    End Class

    Public Class GGBasic
        Friend Const IXNOREL As String = ".Default\Software\IXNOREL"
        Friend Config As New GConfig
        Private mG7Path As String = ""
        Private mLanguage As String = ""

        Public Enum EInitMessages
            ErIMmessage
        End Enum

        Public [Error] As String = ""
        Public ReadOnly FSystem As New GDrive
        Public ReadOnly Dongle As New GDongle

        ' <G7Path> is the environment variable G7PATH, else the exe's folder; it must hold G7.ini.
        Public Function Init(ByVal bShowError As Boolean) As Boolean
            Dim root As String = Environment.GetEnvironmentVariable("G7PATH")
            If String.IsNullOrEmpty(root) Then root = GetExePath()
            mG7Path = Path.GetFullPath(root).TrimEnd("/"c, "\"c)
            Config = New GConfig
            Config.Init(ConcatDirectoryFile(mG7Path, "G7.ini"))
            If Not File.Exists(Config.FileName) Then
                [Error] = "G7.ini not found: " & Config.FileName
                If bShowError Then ErrorInitMessage([Error], "GGBasic", "Init", mG7Path)
                Return False
            End If
            Config.ReadString("Settings", "Language", "English", mLanguage, False)
            Return True
        End Function

        Public ReadOnly Property G7Path() As String
            Get
                Return mG7Path
            End Get
        End Property

        Public ReadOnly Property GPath() As String
            Get
                Return PathFromConfig("GPath")
            End Get
        End Property

        Public ReadOnly Property GCurrentPath() As String
            Get
                Return PathFromConfig("GCurrentPath")
            End Get
        End Property

        Public ReadOnly Property GLocalPath() As String
            Get
                Return PathFromConfig("GLocalPath")
            End Get
        End Property

        ' A path of G7.ini [Paths], relative to G7Path; G7Path where it is not set.
        Friend Function PathFromConfig(ByVal key As String) As String
            Dim value As String = Config.Value("Paths", key)
            If value = "" Then Return mG7Path
            If Path.IsPathRooted(value) Then Return ConcatDirectoryFile(value, "")
            Return ConcatDirectoryFile(mG7Path, value)
        End Function

        ' Joins a folder and a file; each part takes the case of an existing entry, as on Windows.
        Public Function ConcatDirectoryFile(ByVal directory As String, ByVal file As String) As String
            Return ResolveCase(directory & "\" & file)
        End Function

        Friend Shared Function ResolveCase(ByVal fullPath As String) As String
            Dim result As String = If(fullPath.StartsWith("/") OrElse fullPath.StartsWith("\"), "/", "")
            For Each part As String In fullPath.Split("/"c, "\"c)
                If part = "" Then Continue For
                Dim folder As String = If(result = "", ".", result)
                Dim name As String = part
                If Not File.Exists(Path.Combine(folder, part)) AndAlso Not Directory.Exists(Path.Combine(folder, part)) AndAlso Directory.Exists(folder) Then
                    For Each entry As String In Directory.GetFileSystemEntries(folder)
                        If String.Compare(Path.GetFileName(entry), part, True) = 0 Then name = Path.GetFileName(entry)
                    Next
                End If
                result = If(result = "" OrElse result.EndsWith("/"), result & name, result & "/" & name)
            Next
            Return result
        End Function

        Public Property Language() As String
            Get
                Return mLanguage
            End Get
            Set(ByVal value As String)
                mLanguage = value
            End Set
        End Property

        Public Sub SaveLanguageInConfig()
            Config.WriteString("Settings", "Language", mLanguage)
        End Sub

        Public ReadOnly Property IsLanguageFrench() As Boolean
            Get
                Return String.Compare(mLanguage, "French", True) = 0
            End Get
        End Property

        Public ReadOnly Property ActiveSeasonCode() As String
            Get
                Return Setting("Season", "Code")
            End Get
        End Property

        Public ReadOnly Property ActiveSeasonLabel() As String
            Get
                Return Setting("Season", "Label")
            End Get
        End Property

        Friend Function Setting(ByVal section As String, ByVal key As String) As String
            Return Config.Value(section, key)
        End Function

        ' The serial number of HKEY_USERS\.Default\Software\IXNOREL; a new random one is stored where
        ' none is. False when the installation's key is missing.
        Public Function LockKey(ByVal key As GBString) As Boolean
            Using reg As RegistryKey = Registry.Users.OpenSubKey(IXNOREL, True)
                If reg Is Nothing Then Return False
                If reg.GetValue("LockKey") Is Nothing Then reg.SetValue("LockKey", CStr(New Random().Next(1, 100000001)))
                key.Value = CStr(reg.GetValue("LockKey"))
            End Using
            Return True
        End Function

        Public Sub ErrorInitMessage(ByVal message As String, ByVal className As String, ByVal methodName As String, ByVal detail As String)
            [Error] = message
            MsgBox(message & vbCrLf & detail, MsgBoxStyle.Critical, className & "." & methodName)
        End Sub

        ''' <summary>
        ''' The message argument is ignored in this stub: every value gives the same fixed text.
        ''' </summary>
        Public Shared Function MessageForInit(ByVal message As EInitMessages) As String
            Return "Unable to open the message database of"
        End Function

        Public Shared Function GetExePath() As String
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)
        End Function

        Public Shared Function IsNewCashDesk() As Boolean
            Dim value As String = GBGlobal.Instance.Setting("Settings", "NewCashDesk")
            Return value = "1" OrElse String.Compare(value, "True", True) = 0
        End Function

        ' Stand-in for setting the registry permissions: opens the installation's key for writing.
        Public Shared Sub SetRegistryFullControl()
            Using reg As RegistryKey = Registry.Users.OpenSubKey(IXNOREL, True)
                If reg Is Nothing Then Throw New InvalidOperationException("Key not found in registry: HKEY_USERS\" & IXNOREL)
            End Using
        End Sub

        Public Shared Function GetGDIProcessHandleQuota() As String
            Return CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Windows", "GDIProcessHandleQuota", ""))
        End Function
    End Class

    ' Stand-in for the dongle device: G7.ini [Dongle] Id, CompanyId, StandAlone.
    Public Class GDongle
        Public Function GetDongleId(ByRef id As Double) As Boolean
            Dim value As String = GBGlobal.Instance.Setting("Dongle", "Id")
            If value = "" Then Return False
            id = Val(value)
            Return True
        End Function

        Public Function ReadDongle(ByRef companyId As Short, ByRef standAlone As Boolean) As Boolean
            Dim value As String = GBGlobal.Instance.Setting("Dongle", "CompanyId")
            If value = "" Then Return False
            companyId = CShort(value)
            standAlone = GBGlobal.Instance.Setting("Dongle", "StandAlone") = "1"
            Return True
        End Function
    End Class

    Public Class GDrive
        Public Function GetComputerName() As String
            Return Environment.MachineName
        End Function

        Public Function GetTempDir() As String
            Return Path.GetTempPath()
        End Function
    End Class

    ' An INI file: [Section] lines, then key=value lines; names match ignoring case.
    Public Class GConfig
        Friend FileName As String = ""

        Public Sub Init(ByVal fileName As String)
            Me.FileName = GGBasic.ResolveCase(fileName)
        End Sub

        Private Function Lines() As List(Of String)
            If Not File.Exists(FileName) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(FileName))
        End Function

        ' The line of the key in the section (-1 where missing), and the line after the section.
        Private Function Find(ByVal all As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
            Dim inSection As Boolean = False
            sectionEnd = -1
            For i As Integer = 0 To all.Count - 1
                Dim line As String = all(i).Trim()
                If line.StartsWith("[") Then
                    inSection = String.Compare(line.Trim("["c, "]"c).Trim(), section, True) = 0
                    If inSection Then sectionEnd = i + 1
                ElseIf inSection AndAlso line.Contains("=") Then
                    sectionEnd = i + 1
                    If String.Compare(line.Substring(0, line.IndexOf("=")).Trim(), key, True) = 0 Then Return i
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' bShowError is ignored in this stub: a missing key or file only yields the default and
        ''' False, with nothing shown.
        ''' </summary>
        Public Function ReadString(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByRef value As String, ByVal bShowError As Boolean) As Boolean
            Dim all As List(Of String) = Lines()
            Dim i As Integer = Find(all, section, key, 0)
            If i < 0 Then
                value = defaultValue
                Return False
            End If
            value = all(i).Substring(all(i).IndexOf("=") + 1).Trim()
            Return True
        End Function

        Friend Function Value(ByVal section As String, ByVal key As String) As String
            Dim result As String = ""
            ReadString(section, key, "", result, False)
            Return result
        End Function

        Friend Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim all As List(Of String) = Lines()
            Dim sectionEnd As Integer
            Dim i As Integer = Find(all, section, key, sectionEnd)
            If i >= 0 Then
                all(i) = key & "=" & value
            ElseIf sectionEnd >= 0 Then
                all.Insert(sectionEnd, key & "=" & value)
            Else
                all.Add("[" & section & "]")
                all.Add(key & "=" & value)
            End If
            File.WriteAllLines(FileName, all.ToArray())
        End Sub

        Friend Function Sections() As List(Of String)
            Dim result As New List(Of String)
            For Each line As String In Lines()
                If line.Trim().StartsWith("[") Then result.Add(line.Trim().Trim("["c, "]"c).Trim())
            Next
            Return result
        End Function

        Friend Function HasSection(ByVal section As String) As Boolean
            Return Sections().Exists(Function(s) String.Compare(s, section, True) = 0)
        End Function
    End Class

    ' The program's texts: a tab-separated file whose first line names the languages of its columns
    ' (Domain, Code, English, French...), then a line a text.
    Public Class GMMessage
        Private FileName As String = ""

        Public Function Init(ByVal fileName As String) As Boolean
            Me.FileName = GGBasic.ResolveCase(fileName)
            Return File.Exists(Me.FileName)
        End Function

        ' The text in the active language, English where it has none.
        Public Function FindMessage(ByVal domain As Integer, ByVal code As Integer) As String
            Return LocalizedText.MyInstance.GetText(FileName, domain, code, GBGlobal.Instance.Language)
        End Function
    End Class

    Public Class GBDate
        Friend Value As Date

        Public Function DateTimeFormatString() As String
            Return Value.ToShortDateString() & " " & Value.ToLongTimeString()
        End Function
    End Class

    Public Class GBasicFile
        Public Path As String = ""

        Public Function GetName() As String
            Return IO.Path.GetFileName(Path)
        End Function

        ''' <summary>
        ''' bShowError is ignored in this stub: the result only says whether the file exists.
        ''' </summary>
        Public Function IsAccessible(ByVal bShowError As Boolean) As Boolean
            Return File.Exists(Path)
        End Function

        Public Function GetVersionNumber() As String
            Return If(FileVersionInfo.GetVersionInfo(Path).FileVersion, "")
        End Function

        Private Function HasAttribute(ByVal attribute As FileAttributes) As Boolean
            Return (File.GetAttributes(Path) And attribute) <> 0
        End Function

        Public Function IsReadOnly() As Boolean
            Return HasAttribute(FileAttributes.ReadOnly)
        End Function

        Public Function IsHidden() As Boolean
            Return HasAttribute(FileAttributes.Hidden)
        End Function

        Public Function IsArchive() As Boolean
            Return HasAttribute(FileAttributes.Archive)
        End Function

        Public Function IsSystem() As Boolean
            Return HasAttribute(FileAttributes.System)
        End Function

        Public Function GetSize() As Long
            Return New FileInfo(Path).Length
        End Function

        Public Function GetFileDateTime() As GBDate
            Return New GBDate With {.Value = File.GetLastWriteTime(Path)}
        End Function
    End Class

    ' The files of a folder that match a pattern such as *.INI, ignoring case, in name order.
    Public Class GDirectory
        Public Root As String = ""
        Private Found As New List(Of String)

        Public Function FindFirstFile(ByVal pattern As String) As GBasicFile
            Dim folder As String = GGBasic.ResolveCase(Root)
            Found = New List(Of String)
            If pattern = "*.*" Then pattern = "*"
            If Directory.Exists(folder) Then
                For Each name As String In Directory.GetFiles(folder)
                    If LCase(Path.GetFileName(name)) Like LCase(pattern) Then Found.Add(name)
                Next
            End If
            Found.Sort(StringComparer.OrdinalIgnoreCase)
            Return FindNextFile()
        End Function

        Public Function FindNextFile() As GBasicFile
            If Found.Count = 0 Then Return Nothing
            Dim result As New GBasicFile With {.Path = Found(0)}
            Found.RemoveAt(0)
            Return result
        End Function
    End Class

    Public Class GRegistry
        Private Key As RegistryKey
        Private SubKey As String

        ''' <summary>
        ''' The hive argument is ignored in this stub: the subkey is always opened under HKEY_USERS.
        ''' </summary>
        Public Function Init(ByVal hive As GDeclaration.HKEY_REGISTRY, ByVal path As String) As Boolean
            Key = Registry.Users
            SubKey = path.TrimEnd("\"c)
            Using reg As RegistryKey = Key.OpenSubKey(SubKey)
                Return reg IsNot Nothing
            End Using
        End Function

        Public Function Delete(ByVal name As String) As Boolean
            Using reg As RegistryKey = Key.OpenSubKey(SubKey, True)
                If reg Is Nothing Then Return False
                reg.DeleteValue(name, False)
            End Using
            Return True
        End Function
    End Class

End Namespace
