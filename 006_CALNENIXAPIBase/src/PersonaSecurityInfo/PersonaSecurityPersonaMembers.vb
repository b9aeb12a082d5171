' Persona member collection over its generated base. Every constructor forwards unchanged, and the
' parameterless Fill always passes True to the base Fill, so callers cannot choose that flag
' through this overload.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

<Serializable()> _
Public Class PersonaSecurityPersonaMembers
  Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityPersonaMembers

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

  Public Overrides Sub Fill()
    MyBase.Fill(True)
  End Sub

#End Region

End Class

End Namespace
