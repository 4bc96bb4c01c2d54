Namespace Cylaza.Sysatro.CAS.Core
    Public Class HospitalBLL
        ''' <summary>
        ''' With an empty Criteria the query has no WHERE, so every HOSPITAL row comes back.
        ''' </summary>
        Public Function Retrieve(cri As Criteria) As List(Of Domain.HospitalDto)
            Dim values As New List(Of Object)
            ' ToWhereClause fills values while it builds the clause, so it runs before
            ' values.ToArray(); the list order matches @p0, @p1, ...
            Dim table As DataTable = GetTable("SELECT * FROM HOSPITAL" & cri.ToWhereClause(values), values.ToArray())
            Dim hospitals As New List(Of Domain.HospitalDto)
            For Each row As DataRow In table.Rows
                hospitals.Add(New Domain.HospitalDto With {
                    .UserLoginValidityIntervel = CInt(row("UserLoginValidityIntervel")),
                    .CentralHospital = CBool(row("CentralHospital")),
                    .HospitalName = Text(row("HospitalName")),
                    .HospitalAddress1 = Text(row("HospitalAddress1")),
                    .HospitalAddress2 = Text(row("HospitalAddress2")),
                    .HospitalAddress3 = Text(row("HospitalAddress3")),
                    .HospitalAddress4 = Text(row("HospitalAddress4"))})
            Next
            Return hospitals
        End Function
    End Class
End Namespace
