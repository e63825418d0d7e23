''' <summary>
''' A database row of the Software tab: the descriptor's name, the server and database that its
''' configurator gives, and its photo path.
''' </summary>
Friend Class DBInfo
    Public ReadOnly Name As String
    Public ReadOnly Db As String
    Public ReadOnly PhotoPath As String

    Public Sub New(ByVal descriptor As GData.GDeclaration.EDatabaseDescriptor, ByVal configurator As GData.GDatabaseConfigurator)
        Name = descriptor.ToString()
        If configurator.Server <> "" Then Db = configurator.Server & "  (" & configurator.Database & ")"
        PhotoPath = configurator.PhotoPath
    End Sub

    Public ReadOnly Property HasPhotoPath() As Boolean
        Get
            Return Not String.IsNullOrEmpty(PhotoPath)
        End Get
    End Property
End Class
