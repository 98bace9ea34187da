Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' One chart that a user group sees on its dashboard, with the type, view and order it is shown in.
    ''' </summary>
    Public Class DasboardRightsDto
        ''' <summary>The user group's code.</summary>
        Public Property GrpKey As String
        ''' <summary>The chart's DB_CODE.</summary>
        Public Property DSlno As Integer
        Public Property DispOrder As Integer
        ''' <summary>CO, PI or DO.</summary>
        Public Property GrpType As String
        ''' <summary>2D or 3D.</summary>
        Public Property GrpDimension As String
    End Class
End Namespace
