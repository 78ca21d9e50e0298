Namespace Cylaza.Mediware.CAS.Domain
    Public Class PFeedBackRankDto
    End Class
End Namespace
