' Transcript program property names kept as string constants, so the transcript rules can set,
' lock and look up those properties by name without repeating literals. Each value is spelled
' exactly like its constant, so renaming a program property means changing its string here too.
Namespace TranscriptInfo
  ''' <summary>
  ''' Names of the transcript program properties that the transcript rules set, lock and look up by name.
  ''' </summary>
  Public NotInheritable Class TranscriptProgramFieldNames
    Public Const CourseCode As String = "CourseCode"
    Public Const ExamCode As String = "ExamCode"
    Public Const IncludeSubProductFlag As String = "IncludeSubProductFlag"
    Public Const JointSponsorName As String = "JointSponsorName"
    Public Const LocationName As String = "LocationName"
    Public Const ParentProduct As String = "ParentProduct"
    Public Const ProductCode As String = "ProductCode"
    Public Const ProductId As String = "ProductId"
    Public Const ProgramId As String = "ProgramId"
    Public Const RecordCEOnPurchaseFlag As String = "RecordCEOnPurchaseFlag"
    Public Const RelatedProductDescription As String = "RelatedProductDescription"
    Public Const SponsorName As String = "SponsorName"
    ''' <summary>
    ''' These use a Sub prefix, while the subscription issue names are plain IssueDate and IssueSeq,
    ''' so the two sets of names do not match each other.
    ''' </summary>
    Public Const SubIssueDate As String = "SubIssueDate"
    Public Const SubIssueSeq As String = "SubIssueSeq"
    Public Const Subsystem As String = "Subsystem"
    Public Const TestCode As String = "TestCode"
    Public Const UploadBatchId As String = "UploadBatchId"

    ''' <summary>
    ''' The private constructor keeps this constants-only class from being instantiated from
    ''' outside.
    ''' </summary>
    Private Sub New()
    End Sub
  End Class
End Namespace
