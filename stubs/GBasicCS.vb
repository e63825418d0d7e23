' Replacement for the maker's basic helpers (GBasicCS): the exception handler, what G7.ini says of the
' installation, and the administrator check.
Imports System.Security.Principal
Imports GBasic

Namespace GBasicCS

    Public Class HandleException
        ' Unhandled exceptions are shown, not lost.
        Public Shared Sub ActivateExceptionHandler()
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            AddHandler Application.ThreadException, Sub(sender, e) MsgBox(e.Exception.ToString(), MsgBoxStyle.Critical)
            AddHandler AppDomain.CurrentDomain.UnhandledException, Sub(sender, e) MsgBox(e.ExceptionObject.ToString(), MsgBoxStyle.Critical)
        End Sub
    End Class

    Public Class GG7
        Public Shared Function GetAppInstallVersion() As String
            Return GBGlobal.Instance.Setting("Installation", "Version")
        End Function

        Public Shared Function GetAppInstallDate() As String
            Return GBGlobal.Instance.Setting("Installation", "Date")
        End Function

        ' Read back by GGBasic.IsNewCashDesk.
        Public Shared Sub SetCashDeskType(ByVal bNewCashDesk As Boolean)
            GBGlobal.Instance.Config.WriteString("Settings", "NewCashDesk", If(bNewCashDesk, "1", "0"))
        End Sub
    End Class

    Public Class Tool
        Public Shared Function IsUserAdministrator() As Boolean
            Return New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
        End Function
    End Class

End Namespace
