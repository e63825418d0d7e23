' Stand-in for the Visual Basic 6 compatibility library (control arrays and Format), on Windows Forms and Microsoft.VisualBasic.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>Radio buttons indexed like a VB6 control array.</summary>
    Public Class RadioButtonArray
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly buttons As New Dictionary(Of Short, RadioButton)

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal o As RadioButton, ByVal Index As Short)
            buttons(Index) = o
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As RadioButton
            Get
                Return buttons(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Module Support
        ''' <summary>"<" gives lower case, ">" upper case; any other style goes to Strings.Format.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Select Case Style
                Case "<"
                    Return LCase(CStr(Expression))
                Case ">"
                    Return UCase(CStr(Expression))
                Case Else
                    Return Global.Microsoft.VisualBasic.Strings.Format(Expression, Style)
            End Select
        End Function
    End Module

End Namespace
