' Persona menu collection whose loads always end sorted by ParentMenuId and then DisplayOrder, so
' menus with the same parent sit together in display order.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

<Serializable()> _
Public Class PersonaSecurityPersonaMenus
  Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityPersonaMenus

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

  ''' <summary>
  ''' The IgnoreContext argument is not forwarded: the base always receives True, while
  ''' ForceFromDatabase and Append pass through.
  ''' </summary>
  Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
    Dim si(1) As ISortPropertyInfo

    si(0) = New SortPropertyInfo("ParentMenuId", SortDirection.Ascending)
    si(1) = New SortPropertyInfo("DisplayOrder", SortDirection.Ascending)
    MyBase.Fill(True, ForceFromDatabase, Append)
    ' Existing sort properties are cleared so only the two keys built above apply.
    SortProperties.Clear()
    Sort(si)

  End Sub

  Public Overrides Sub Fill()
    MyBase.Fill(True)
  End Sub

End Class

End Namespace
