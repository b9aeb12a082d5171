' User collection that clears every validation issue on request. After a successful save it
' refreshes the organizations of the global Personas entry for its org and org unit, then creates
' a default password for each user.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

<Serializable()> _
Public Class PersonaSecurityUsers
  Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityUsers

#Region " Constructors "

  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(Name As String, ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

#End Region

#Region " Public Methods "

  Public Overrides Sub ClearValidationIssues()
    Me.ValidationIssues.RemoveAll()
  End Sub

#End Region

  Private Sub PersonaSecurityUsers_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
    If SaveSuccessful Then
      [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RefreshOrganizations()

      'Auto create the default password for the users
      For Each oUser As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser In Me
        oUser.CreateDefaultPassword()
      Next
    End If
  End Sub

End Class

End Namespace
