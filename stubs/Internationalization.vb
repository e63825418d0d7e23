' Replacement for the maker's internationalization library: the message files that are open, and
' the cache of texts that message look-ups go through.
Namespace Skidata.Internationalization

    Public Class ResourceFileManager
        Implements IDisposable

        Public Shared ReadOnly MyInstance As New ResourceFileManager
        Private ReadOnly Files As New Dictionary(Of String, String()())

        ' The lines of a tab-separated text file, split in columns; read once until released.
        Friend Function Rows(ByVal fileName As String) As String()()
            If Not Files.ContainsKey(fileName) Then
                Dim all As New List(Of String())
                If File.Exists(fileName) Then
                    For Each line As String In File.ReadAllLines(fileName)
                        all.Add(line.Split(ControlChars.Tab))
                    Next
                End If
                Files(fileName) = all.ToArray()
            End If
            Return Files(fileName)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Files.Clear()
        End Sub
    End Class

    Public Class LocalizedText
        Public Shared ReadOnly MyInstance As New LocalizedText
        Private ReadOnly Cache As New Dictionary(Of String, String)

        Public Sub ResetCache()
            Cache.Clear()
        End Sub

        ' The text of domain and code in the language, from the file's column of that language (its
        ' first line names them), English where it is empty; "" where the code is missing.
        Friend Function GetText(ByVal fileName As String, ByVal domain As Integer, ByVal code As Integer, ByVal language As String) As String
            Dim key As String = fileName & "|" & domain & "|" & code
            If Not Cache.ContainsKey(key) Then
                Dim rows As String()() = ResourceFileManager.MyInstance.Rows(fileName)
                Dim text As String = ""
                If rows.Length > 0 Then
                    Dim column As Integer = Array.FindIndex(rows(0), Function(name) String.Compare(name, language, True) = 0)
                    Dim english As Integer = Array.FindIndex(rows(0), Function(name) name = "English")
                    For Each row As String() In rows
                        If row.Length > 2 AndAlso row(0) = CStr(domain) AndAlso row(1) = CStr(code) Then
                            If column > 1 AndAlso column < row.Length Then text = row(column)
                            If text = "" AndAlso english > 1 AndAlso english < row.Length Then text = row(english)
                        End If
                    Next
                End If
                Cache(key) = text
            End If
            Return Cache(key)
        End Function
    End Class

End Namespace
