' Builds a yes/no confirmation asking whether to go on dissolving a household whose members will
' become inactive. The message is assigned after the YesNoIssue base is built with an empty
' string. Assert adds the issue on true and otherwise removes it by its Guid-plus-type key.
Namespace CustomerInfo
  <Serializable()> _
  Partial Public Class DissolveHouseholdConfirmationIssue
    Inherits API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
      MyBase.New(BusinessObject, String.Empty)
      Message = "Dissolving the household makes its members inactive. Do you want to continue?"
    End Sub

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As API.Core.IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DissolveHouseholdConfirmationIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As API.Core.IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New DissolveHouseholdConfirmationIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class

End Namespace
