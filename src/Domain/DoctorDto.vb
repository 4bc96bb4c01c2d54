Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Carries no properties, so an instance holds no data of its own.
    ''' </summary>
    Public Class DoctorDto
    End Class
End Namespace
