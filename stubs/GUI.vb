' Replacement for the maker's user-interface library (GUI): global texts, message boxes, the
' desktop shortcuts, and a plain stand-in for the printer that writes what it receives to
' <temp folder>\printer-standin.txt.
Imports GBasic
Imports vbAccelerator.Components.Shell

Namespace GUI

    ''' <summary>
    ''' Global texts come from two fixed arrays indexed by the enum's value, so their order must
    ''' follow EGGUIDglobalMessages; message boxes go straight to MsgBox; and GShortcut names each
    ''' desktop .lnk after an exe of the program's folder, so delete and create act on the same set
    ''' of files.
    ''' </summary>
    Public Class GDeclaration
        Public Enum EGGUIDglobalMessages
            EGQuit
            EGSaveAs
            EGPrint
            EGOUI
            EGNON
        End Enum
    End Class

    Public Class GUIGlobal
        Private Shared ReadOnly Instance As New GGUI

        Public ReadOnly Property GU() As GGUI
            Get
                Return Instance
            End Get
        End Property
    End Class

    Public Class GGUI
        Public Translator As GTranslator

        Public Function Init() As Boolean
            Translator = New GTranslator
            Return True
        End Function

        ' Stand-in for the printer.
        Public Shared Sub PrintText(ByVal text As String, ByVal font As Font, ByVal title As String, ByVal bShowDialog As Boolean)
            File.WriteAllText(Path.Combine(Path.GetTempPath(), "printer-standin.txt"), text)
        End Sub
    End Class

    Public Class GTranslator
        ' In the active language: French, else English.
        Public Function GetGlobalMessage(ByVal message As GDeclaration.EGGUIDglobalMessages) As String
            If GBGlobal.Instance.IsLanguageFrench Then
                Return {"&Quitter", "Enregistrer sous", "Imprimer", "Oui", "Non"}(message)
            End If
            Return {"&Quit", "Save as", "Print", "Yes", "No"}(message)
        End Function
    End Class

    Public Class GMessageBox
        Public Shared Function Question(ByVal message As String, ByVal title As String, ByVal style As MsgBoxStyle) As MsgBoxResult
            Return MsgBox(message, style Or MsgBoxStyle.Question, title)
        End Function

        Public Shared Sub Exclamation(ByVal message As String, ByVal title As String)
            MsgBox(message, MsgBoxStyle.Exclamation, title)
        End Sub
    End Class

    Public Class GErrorMessage
        Public Shared Sub Display(ByVal message As String, ByVal bCritical As Boolean, ByVal title As String, ByVal detail As String, ByVal owner As Object)
            MsgBox(message, If(bCritical, MsgBoxStyle.Critical, MsgBoxStyle.Exclamation), title)
        End Sub
    End Class

    ' A shortcut on the desktop for each program of the exe's folder.
    Public Class GShortcut
        Private Shared Function Programs() As String()
            Return Directory.GetFiles(GGBasic.GetExePath(), "*.exe")
        End Function

        Private Shared Function ShortcutOf(ByVal program As String) As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), Path.GetFileNameWithoutExtension(program) & ".lnk")
        End Function

        Public Shared Sub DeleteAllShortcuts()
            For Each program As String In Programs()
                File.Delete(ShortcutOf(program))
            Next
        End Sub

        Public Shared Sub CreateAllShortcuts()
            Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
            For Each program As String In Programs()
                Using link As New ShellLink()
                    link.Target = program
                    link.Save(ShortcutOf(program))
                End Using
            Next
        End Sub
    End Class

End Namespace
