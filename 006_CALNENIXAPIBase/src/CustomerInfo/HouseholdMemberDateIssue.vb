Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class HouseholdMemberDateIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    ''' <summary>
    ''' DateProperty goes into the second base argument, where the siblings pass an empty string,
    ''' and is also put into the message.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, DateProperty As String)
      MyBase.New(BusinessObject, DateProperty, API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Invalid {0}. Begin Date should be less than or equal to End Date.", DateProperty))
    End Sub
#End Region
#Region "Shared Methods"
    ''' <summary>
    ''' Unlike the siblings, this key ends with DateProperty, so each date property gets its own
    ''' issue. For Guid g and "EndDate" the key is
    ''' "g:CALNENIX.API.Base.CustomerInfo.HouseholdMemberDateIssue:EndDate".
    ''' </summary>
    Public Shared Function GetKey(BusinessObject As IBusinessObject, DateProperty As String) As String
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(HouseholdMemberDateIssue).FullName, DateProperty)
    End Function
    ''' <summary>
    ''' Clearing removes only the issue that was raised with the same DateProperty.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject, DateProperty As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New HouseholdMemberDateIssue(BusinessObject, DateProperty))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, DateProperty))
      End If
    End Sub
#End Region
  End Class
End Namespace
