' Organization member collection built on its generated base; it adds only two things: the
' parameterless Fill always passes True to the base Fill, and a successful save triggers a
' refresh.
Namespace PersonaSecurityInfo
<Serializable()>
Public Class PersonaSecurityOrganizationMembers
  Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityOrganizationMembers
#Region " Constructors, Factory Methods, and Destructors "
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
  Public Overrides Sub Fill()
    MyBase.Fill(True)
  End Sub

#End Region
#Region " Custom Code "

  Private Sub PersonaSecurityUsers_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
    ' Failed saves skip the refresh; on success the Personas entry keyed by this object's org and
    ' org unit reloads its organizations.
    If SaveSuccessful Then Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RefreshOrganizations()
  End Sub

#End Region
End Class
End Namespace
