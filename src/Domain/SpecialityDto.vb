Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Declares no properties, so an instance carries no values.
    ''' </summary>
    Public Class SpecialityDto
    End Class
End Namespace
