' Asks whether related follow-up records should also be marked complete or not complete.
' Attributes give it a name, caption, default message, subsystem and No/Yes options. The
' constructor builds on YesNoIssue and chooses between two messages based on the MarkResolved
' flag. Assert passes that flag through on true and removes by the Guid-based key on false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace CustomerInfo
  ''' <summary>
  ''' The attribute message covers both directions, while each instance sets its own Message to one
  ''' of the two texts chosen in the constructor.
  ''' </summary>
  <ValidationIssue(Name:="UpdateFollowUpActivitiesIssue", Caption:="Update Follow-Up Activities", Message:="Do you also wish to mark the related follow-up records as complete/not complete?", Subsystem:="MRM"),
    ValidationIssueOption(StandardResponseEnum.No, "No"),
    ValidationIssueOption(StandardResponseEnum.Yes, "Yes")>
  <Serializable()>
  Public Class UpdateFollowUpActivitiesIssue
    Inherits API.Core.Validation.YesNoIssue


#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, MarkResolved As Boolean)
      MyBase.New(BusinessObject, String.Empty)
      ' True gives the "as complete" wording and False gives the "as not complete" wording;
      ' comparing with True is the same as testing MarkResolved directly.
      If MarkResolved = True Then
        Me.Message = "Do you also wish to mark the related follow-up records as complete?"
      Else
        Me.Message = "Do you also wish to mark the related follow-up records as not complete?"
      End If
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdateFollowUpActivitiesIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, MarkResolved As Boolean)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New UpdateFollowUpActivitiesIssue(BusinessObject, MarkResolved))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
