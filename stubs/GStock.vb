' Replacement for the maker's Stock database library (GStock): its configurator reads
' [Database Stock] of G7Data.ini.
Namespace GStock

    Public Class GGStock
        Public Shared Function GetDatabaseConfigurator() As GData.GDatabaseConfigurator
            Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.Stock)
        End Function
    End Class

End Namespace
