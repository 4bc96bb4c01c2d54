Namespace Cylaza.Sysatro.CAS.Core
    Public Class SettingsBLL
        ''' <summary>
        ''' The doctors that the user has marked, narrowed by each filter that is not "".
        ''' </summary>
        Public Function GetMarkedDoctors(userCode As String, category As String, blocked As String, specialityCode As String) As DataTable
            Return GetTable("SELECT d.DO_CODE, d.DOC_NAME FROM MARKED_DOCTOR m JOIN DOCTOR d ON d.DO_CODE = m.DO_CODE WHERE m.US_CODE = @p0" &
                            " AND (@p1 = '' OR d.DO_CATEGORY = @p1) AND (@p2 = '' OR d.DO_BLOCKED = @p2) AND (@p3 = '' OR d.SP_CODE = @p3)",
                            userCode, category, blocked, specialityCode)
        End Function
    End Class
End Namespace
