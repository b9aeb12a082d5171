' Asks the user whether to replace an existing primary family contact with a new one, building the
' question from three names and taking the caption from the caller. It derives from
' CustomerYesNoIssueBase, whose constructor here receives the concrete BusinessObject type. Assert
' forwards all four strings to the constructor on true and removes by the Guid-based key on false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace CustomerInfo
  <Serializable()> _
  Partial Public Class PrimaryFamilyContactAlreadyExistsIssue
    Inherits CustomerYesNoIssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strLastFirstName As String, ByVal strOldPrimaryContactName As String, ByVal strNewPrimaryContactName As String, ByVal strPrimaryFamilyContactCaption As String)
      ' CType to the BusinessObject class throws InvalidCastException if the IBusinessObject
      ' passed in is some other implementation.
      MyBase.New(CType(BusinessObject, BusinessObject))
      Caption = strPrimaryFamilyContactCaption
      ' With old name A, name C and new name B, the message reads "A is the primary family contact
      ' of C. Do you want B to be the primary family contact instead?".
      Message = $"{strOldPrimaryContactName} is the primary family contact of {strLastFirstName}. Do you want {strNewPrimaryContactName} to be the primary family contact instead?"
    End Sub

#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PrimaryFamilyContactAlreadyExistsIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strLastFirstName As String, ByVal strOldPrimaryContactName As String, ByVal strNewPrimaryContactName As String, ByVal strPrimaryFamilyContactCaption As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New PrimaryFamilyContactAlreadyExistsIssue(BusinessObject, strLastFirstName, strOldPrimaryContactName, strNewPrimaryContactName, strPrimaryFamilyContactCaption))
      Else
        ' Removal needs only the Guid-based key, so none of the name strings matter on the false
        ' branch.
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
