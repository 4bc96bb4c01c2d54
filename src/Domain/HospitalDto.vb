Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' HospitalBLL.Retrieve fills one of these for each HOSPITAL row it reads.
    ''' </summary>
    Public Class HospitalDto
        Public Property UserLoginValidityIntervel As Integer
        Public Property CentralHospital As Boolean
        ''' <summary>
        ''' Text properties start as "" rather than Nothing, which is also what Text gives for a
        ''' NULL column.
        ''' </summary>
        Public Property HospitalName As String = ""
        Public Property HospitalAddress1 As String = ""
        Public Property HospitalAddress2 As String = ""
        Public Property HospitalAddress3 As String = ""
        Public Property HospitalAddress4 As String = ""
    End Class
End Namespace
