' Reads hospital names and address lines from MULTI_HOSPITAL, narrowed by the Criteria's
' conditions, whose values become the query's parameters.
Namespace Cylaza.Sysatro.CAS.Core
    Public Class MultiHospitalBLL
        Public Function RetrieveAsDt(cri As Criteria) As DataTable
            Dim values As New List(Of Object)
            ' Arguments run left to right, so ToWhereClause fills values before ToArray copies
            ' them; an empty Criteria returns every row.
            Return GetTable("SELECT MultiHospitalName, MultiAddress1, MultiAddress2, MultiAddress3, MultiAddress4 FROM MULTI_HOSPITAL" &
                            cri.ToWhereClause(values), values.ToArray())
        End Function
    End Class
End Namespace
