' Adds a rule to a review board's member collection: no more than one member may carry ChairFlag.
' Validate runs the base validation first, then counts the flagged members through
' GetChairPersonCount and raises MultipleReviewerBoardChairPersonIssue when the count exceeds one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractCallSubmissionTypeReviewBoardMembers
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewBoardMembers

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, orgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

#End Region

#Region "Custom Code"

    Protected Overrides Function Validate() As Boolean
        MyBase.Validate()

        ' For example, a board of three members with two chairs gives a count of 2, and 2 > 1
        ' asserts the issue; one chair or none passes.
        MultipleReviewerBoardChairPersonIssue.Assert(Me.GetChairPersonCount("ChairFlag") > 1, Me)
        Return False
    End Function

    ''' <summary>
    ''' Counts members whose named property equals True using the collection's FindAll; a Nothing
    ''' result is counted as 0 rather than raising an error.
    ''' </summary>
    Private Function GetChairPersonCount(ByVal oProperty As String) As Integer

        Dim oObject() As IBusinessObject = Me.FindAll(oProperty, True)

        If Not oObject Is Nothing Then
            Return oObject.Length
        End If
        Return 0
    End Function

#End Region

End Class
End Namespace
