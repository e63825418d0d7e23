' Replacement for the maker's ski-domain control library (GSDControl): the control data, the issuing
' company and its domains, read from G7Data.ini ([SDControl], [Company], [SkiDomain N]).
Imports GBasic
Imports GData

Namespace GSDControl

    ''' <summary>
    ''' Each lookup reads GDGlobal.Instance: GetAllEmitDomain turns each [SkiDomain N] whose Emitter
    ''' matches into N, and each Find fills public fields from one section, returning False where it
    ''' is absent or the company code differs.
    ''' </summary>
    Public Class GSDGlobal
        Friend Shared ReadOnly Instance As New GGSDControl

        Public ReadOnly Property GGSDC() As GGSDControl
            Get
                Return Instance
            End Get
        End Property
    End Class

    Public Class GGSDControl
        Public bSDControl As Boolean

        ' False where G7Data.ini has no [SDControl].
        Public Function Init() As Boolean
            Dim data As GGData = GDGlobal.Instance
            bSDControl = data.Setting("SDControl", "Enabled") = "1"
            Return data.Config.HasSection("SDControl")
        End Function
    End Class

    Public Class GACSkiPool
        ' The domains whose Emitter is the company.
        Public Shared Function GetAllEmitDomain(ByVal companyCode As String) As Short()
            Dim result As New List(Of Short)
            For Each section As String In GDGlobal.Instance.Config.Sections()
                If section.StartsWith("SkiDomain ", StringComparison.OrdinalIgnoreCase) AndAlso GDGlobal.Instance.Setting(section, "Emitter") = companyCode Then
                    result.Add(CShort(section.Substring(10)))
                End If
            Next
            Return result.ToArray()
        End Function
    End Class

    Public Class GACSkiDomain
        Public SDLabel As String
        Public SDCompanyID As String

        Public Function Find(ByVal domain As Short) As Boolean
            Dim section As String = "SkiDomain " & domain
            If Not GDGlobal.Instance.Config.HasSection(section) Then Return False
            SDLabel = GDGlobal.Instance.Setting(section, "Label")
            SDCompanyID = GDGlobal.Instance.Setting(section, "CompanyID")
            Return True
        End Function
    End Class

    Public Class GACSkiCompany
        Public ReadOnly DAZServer As New GBString
        Public ReadOnly DAZDatabase As New GBString

        Public Function Find(ByVal code As GBString) As Boolean
            If GDGlobal.Instance.Setting("Company", "Code") <> code.Value Then Return False
            DAZServer.Value = GDGlobal.Instance.Setting("Company", "DAZServer")
            DAZDatabase.Value = GDGlobal.Instance.Setting("Company", "DAZDatabase")
            Return True
        End Function
    End Class

End Namespace
