' Favourite-application collection that loads one user's rows: Fill(UserID) replaces any existing
' filter with a single USER_ID condition and then runs the base three-flag Fill.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

<Serializable()> _
Public Class PersonaSecurityUserFavoriteApplications
  Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityUserFavoriteApplications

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

  Public Overrides Sub Fill(ByVal UserID As String)
    ' Resetting first stops conditions left from an earlier load from narrowing this query to
    ' another user.
    Filter.Reset()
    Filter.Add("USER_ID", UserID)

    MyBase.Fill(False, True, False)
  End Sub

#End Region

End Class

End Namespace
