Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Base for transfer objects, holding the code of the acting user.
    ''' </summary>
    Public Class DTO
        Public Property UserCode As String
    End Class
End Namespace
