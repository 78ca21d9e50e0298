Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Feedback header for InsertFeedBackDetails: serial number, replacing answers, computed PSI,
    ''' entry user, HoCode and cancel flag.
    ''' </summary>
    Public Class PFeedBackDto
        Inherits DTO
        Public Property FeedBackSlNo As Long
        Public Property FeedBackList As List(Of PFeedBackDetlDto)
        Public Property PSI As Double
        Public Property EntryUser As String
        Public Property HoCode As String
        Public Property CancelledStatus As Boolean
    End Class
End Namespace
