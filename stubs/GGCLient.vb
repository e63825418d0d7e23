' Replacement for the maker's GrCl database library (GGCLient): its configurator reads
' [Database GrCl] of G7Data.ini.
Namespace GGCLient

    Public Class GGCGlobal
        Public ReadOnly Property GGC() As GData.GDatabaseConfigurator
            Get
                Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.GrCl)
            End Get
        End Property
    End Class

End Namespace
