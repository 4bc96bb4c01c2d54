Namespace Cylaza.Sysatro.CAS.Core
    Public Class NurseStationBLL
        ''' <summary>
        ''' The outlets that match every filter; a filter of "" lets all rows through.
        ''' </summary>
        Public Function GetOutlets(category As String, blocked As String, outletType As String, outletCode As String) As DataTable
            Return GetTable("SELECT OU_CODE, OUC_DESC FROM OUTLET WHERE (@p0 = '' OR OU_CATEGORY = @p0) AND (@p1 = '' OR OU_BLOCKED = @p1)" &
                            " AND (@p2 = '' OR OU_TYPE = @p2) AND (@p3 = '' OR OU_CODE = @p3) ORDER BY OUC_DESC",
                            category, blocked, outletType, outletCode)
        End Function

        ''' <summary>
        ''' The outlet's nursing station settings; empty ones when the outlet is unknown.
        ''' </summary>
        Public Function GetNurseParam(outletCode As String) As Domain.NurseStationDto
            Dim table As DataTable = GetTable("SELECT ENABLENOTIFICATION, OU_PHCODE, CN_PHCODE FROM OUTLET WHERE OU_CODE = @p0", outletCode)
            Dim settings As New Domain.NurseStationDto
            If table.Rows.Count > 0 Then
                settings.ENABLENOTIFICATION = Text(table.Rows(0)("ENABLENOTIFICATION"))
                settings.OU_PHCODE = Text(table.Rows(0)("OU_PHCODE"))
                settings.CN_PHCODE = Text(table.Rows(0)("CN_PHCODE"))
            End If
            Return settings
        End Function
    End Class
End Namespace
