' Replacement for the maker's DTA database library (GDta): its configurator reads
' [Database DTA] of G7Data.ini.
Namespace GDta

    Public Class GGDta
        Public Shared Function GetDatabaseConfigurator() As GData.GDatabaseConfigurator
            Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.DTA)
        End Function
    End Class

End Namespace
