' Stand-in for the shell link (.lnk shortcut) component, writing the file in the Windows shell link binary format (MS-SHLLINK).
Namespace vbAccelerator.Components.Shell

    Public Class ShellLink
        Implements IDisposable

        ''' <summary>Full path of the file the shortcut opens.</summary>
        Public Property Target() As String

        ''' <summary>Writes a shortcut whose LinkInfo holds Target as a local path (ANSI).</summary>
        Public Sub Save(ByVal path As String)
            Dim ansi As System.Text.Encoding = System.Text.Encoding.Default
            Dim label As Byte() = {0}
            Dim basePath As Byte() = ansi.GetBytes(Target & ChrW(0))
            Dim volumeIdSize As Integer = 16 + label.Length
            Dim linkInfoSize As Integer = 28 + volumeIdSize + basePath.Length + 1

            Using w As New BinaryWriter(File.Create(path))
                ' ShellLinkHeader (76 bytes).
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
                w.Write(&H2)                 ' LinkFlags: HasLinkInfo
                w.Write(0)                   ' FileAttributes
                w.Write(New Byte(23) {})     ' CreationTime, AccessTime, WriteTime
                w.Write(0)                   ' FileSize
                w.Write(0)                   ' IconIndex
                w.Write(1)                   ' ShowCommand: SW_SHOWNORMAL
                w.Write(New Byte(11) {})     ' HotKey, Reserved1-3
                ' LinkInfo with VolumeID and LocalBasePath, then an empty CommonPathSuffix.
                w.Write(linkInfoSize)
                w.Write(28)                  ' LinkInfoHeaderSize
                w.Write(1)                   ' LinkInfoFlags: VolumeIDAndLocalBasePath
                w.Write(28)                  ' VolumeIDOffset
                w.Write(28 + volumeIdSize)   ' LocalBasePathOffset
                w.Write(0)                   ' CommonNetworkRelativeLinkOffset
                w.Write(linkInfoSize - 1)    ' CommonPathSuffixOffset
                w.Write(volumeIdSize)
                w.Write(3)                   ' DriveType: DRIVE_FIXED
                w.Write(0)                   ' DriveSerialNumber
                w.Write(16)                  ' VolumeLabelOffset
                w.Write(label)
                w.Write(basePath)
                w.Write(CByte(0))            ' CommonPathSuffix ""
                w.Write(0)                   ' TerminalBlock
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
