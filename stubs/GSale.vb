' Replacement for the maker's Sale database library (GSale): its configurator reads
' [Database Sale] of G7Data.ini.
Namespace GSale

    Public Class GSLGlobal
        Public ReadOnly Property GSL() As GData.GDatabaseConfigurator
            Get
                Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.Sale)
            End Get
        End Property
    End Class

End Namespace
