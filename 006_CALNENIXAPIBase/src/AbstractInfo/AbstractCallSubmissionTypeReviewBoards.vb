' Stops a submission type's review-board collection from accepting new boards unless the parent's
' review type code is "REVIEW_BOARD". InsertItem asks IsValidSubmissionType, raises a
' CannotCreateItemIssue for a rejected item, and only forwards accepted items to the base insert.
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractCallSubmissionTypeReviewBoards
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewBoards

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

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Core.IBusinessObject)
        ' A rejected item is silently left out after the issue is recorded; nothing is thrown, so
        ' callers must check the collection's issues to see the refusal.
        Dim IsValid As Boolean = IsValidSubmissionType(item)

        CannotCreateItemIssue.Assert(Not IsValid, Me, "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD")
        If IsValid Then
            MyBase.InsertItem(index, item)
        End If
    End Sub

    Protected Function IsValidSubmissionType(ByVal item As Core.IBusinessObject) As Boolean
        ' Because of AndAlso, items with IsNewObjectFlag False always pass without the parent
        ' being read; for a new item the parent must implement IAbstractCallSubmissionType or the
        ' cast throws.
        If item.IsNewObjectFlag = True AndAlso StringsEqual(CType(Me.ParentObject, IAbstractCallSubmissionType).ReviewTypeCodeString, "REVIEW_BOARD") = False Then
            Return False
        End If
        Return True
    End Function

#End Region

End Class
End Namespace
