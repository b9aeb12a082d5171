' Collection of reviewers on an abstract submission that adds one rule to the base validation: no
' more than one reviewer may carry LeadReviewerFlag.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports System.Runtime.Serialization


Namespace AbstractInfo

    <Serializable()> _
    Public Class AbstractSubmissionReviewers
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionReviewers

#Region " Constructors "

        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Sub New()
            MyBase.new()
        End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

#End Region

        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()
            ' Two or more lead reviewers raise the issue; zero or one do not.
            MultipleLeadReviewerIssue.Assert(GetLeadReviewerCount("LeadReviewerFlag") > 1, Me)
            Return Me.IsValid
        End Function

        ''' <summary>
        ''' Counts the items whose named property equals True, and returns 0 when FindAll yields
        ''' Nothing.
        ''' </summary>
        Private Function GetLeadReviewerCount(ByVal oProperty As String) As Integer
            Dim result As IBusinessObject() = Me.FindAll(oProperty, True)
            If Not result Is Nothing Then Return result.Length
            Return 0
        End Function


    End Class
End Namespace
