' Replacement for the maker's application library (GPLApplication): the product name of G7.ini
' [Installation] and the application icons (art: a blank placeholder).
Imports GBasic

Namespace GPLApplication

    Public Enum ApplicationEnum
        GIconInfo
    End Enum

    Public Class GGPLApplication
        Public Function Init() As Boolean
            Return True
        End Function

        Public Function GetProductName() As String
            Return GBGlobal.Instance.Setting("Installation", "Product")
        End Function

        Public Function GetApplicationIcon(ByVal icon As ApplicationEnum) As Icon
            Using blank As New Bitmap(32, 32)
                Return System.Drawing.Icon.FromHandle(blank.GetHicon())
            End Using
        End Function
    End Class

End Namespace
