Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' GetNurseParam returns one with all three fields left at "" for an unknown outlet.
    ''' </summary>
    Public Class NurseStationDto
        Public Property ENABLENOTIFICATION As String = ""
        Public Property OU_PHCODE As String = ""
        Public Property CN_PHCODE As String = ""
    End Class
End Namespace
