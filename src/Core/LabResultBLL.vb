Namespace Cylaza.Sysatro.CAS.Core
    Public Class LabResultBLL
        ''' <summary>
        ''' The code of the hospital's lab outlet (type LB), "" when it has none.
        ''' </summary>
        Public Function GetLabOutLet(hospitalCode As String) As String
            Dim table As DataTable = GetTable("SELECT OU_CODE FROM OUTLET WHERE HO_CODE = @p0 AND OU_TYPE = @p1", hospitalCode, "LB")
            Return If(table.Rows.Count > 0, Text(table.Rows(0)("OU_CODE")), "")
        End Function
    End Class
End Namespace
