' Replacement for the maker's Invoicing database library (GInvoicing): its configurator reads
' [Database Invoicing] of G7Data.ini.
Namespace GInvoicing

    Public Class GIGlobal
        Public ReadOnly Property GI() As GData.GDatabaseConfigurator
            Get
                Return New GData.GDatabaseConfigurator(GData.GDeclaration.EDatabaseDescriptor.Invoicing)
            End Get
        End Property
    End Class

End Namespace
