Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' One answer row: the question's option, group and subgroup, chosen rank value or -1, action
    ''' flag Y/N, remarks.
    ''' </summary>
    Public Class PFeedBackDetlDto
        Public Property OptionSlNo As Long
        Public Property GroupId As Long
        Public Property SubGroupId As Long
        Public Property AnswerValue As Long
        Public Property ActionReq As String
        Public Property Remarks As String
    End Class
End Namespace
