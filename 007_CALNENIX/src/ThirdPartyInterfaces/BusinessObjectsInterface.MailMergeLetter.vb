Namespace ThirdPartyInterfaces

    Partial Public Class BusinessObjectsInterface

        ''' <summary>
        ''' A mail-merge letter (DOC, DOCX, DOT, DOTX) is merged by Microsoft Word, which this
        ''' machine doesn't have: the request is answered with a failure that says so.
        ''' </summary>
        Private Shared Function GenerateMailMergeLetter(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ReportFileName As String,
                                                        ByVal SubmittedBy As String, ByVal FileType As String, ByVal TrsjobId As String,
                                                        ByVal BOJobId As Integer) As String
            Return "FAILURE: mail-merge letters need Microsoft Word, which is not available."
        End Function

    End Class

End Namespace
