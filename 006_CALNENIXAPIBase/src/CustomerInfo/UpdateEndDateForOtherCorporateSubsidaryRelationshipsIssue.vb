' Defines a yes/no issue asking whether to end an existing corporate parent relationship when a
' subsidiary gets another one. Attributes describe it with a name, caption, default message,
' subsystem and two options. The constructor takes its actual message from the caller and adds Yes
' and No responses itself. Assert adds the issue on true and removes it by the Guid-based key on
' false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues

Namespace CustomerInfo
  ''' <summary>
  ''' The attribute message is fixed, but instances show the strMessage passed to the constructor,
  ''' so the two texts can differ.
  ''' </summary>
  <Serializable(),
   ValidationIssue(Name:="UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue", Caption:="Duplicate Corporate Subsidary Relationships Issue", Message:="Subsidiaries can only have one corporate parent relationship. The existing corporate parent relationship will be ended. Do you want to Continue?", Subsystem:="CUS"),
   ValidationIssueOption(StandardResponseEnum.Yes, "Yes"),
   ValidationIssueOption(StandardResponseEnum.No, "No")>
  Public Class UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, strMessage As String)
      ' Unlike the other issues built with this constructor form here, the fifth base argument is
      ' True; the second argument is empty and severity is Error.
      MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, strMessage)
      ' Responses are appended without clearing first, and each is created with Nothing as its
      ' business object, whereas CustomerEFTEndDateIssue clears the list and passes the object.
      With Responses
        .Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, Nothing, "Yes"))
        .Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, Nothing, "No"))
      End With
    End Sub
#End Region

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, strMessage As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New UpdateEndDateForOtherCorporateSubsidaryRelationshipsIssue(BusinessObject, strMessage))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class

End Namespace
