' Replacement for the maker's Account database library (GAccount): its configurator reads
' [Database Account] of G7Data.ini.
Namespace GAccount

    Public Class GAGlobal
        Public ReadOnly Property GA() As GData.GDatabaseConfigurator
            Get
                Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.Account)
            End Get
        End Property
    End Class

End Namespace
