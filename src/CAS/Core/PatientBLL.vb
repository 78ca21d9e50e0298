Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientBLL
        ' The patient number as stored: trimmed and in upper case.
        Public Function PatientNumberConvert(ptNo As String) As String
            If ptNo Is Nothing Then Return ""
            Return ptNo.Trim().ToUpperInvariant()
        End Function
    End Class
End Namespace
