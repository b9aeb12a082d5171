' Loads organizations, can refill every organization's unit list, and refreshes the current
' persona's organizations after a successful save.
Imports System
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationOrganizations
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizations

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub

    ''' <summary>
    ''' Calls Fill(True, True) on each organization's OrganizationUnits in turn; an empty collection
    ''' does nothing.
    ''' </summary>
    Public Overrides Sub ResetOrganizationUnits()
      For Each o As IApplicationOrganization In Me
        o.OrganizationUnits.Fill(True, True)
      Next
    End Sub

    Private Sub ApplicationOrganizations_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      If SaveSuccessful Then
        ' Skipped when the save failed, so the persona keeps its earlier organization list.
        [Global].Personas(MyBase.BusinessContext.OrgId, MyBase.BusinessContext.OrgUnitId).RefreshOrganizations()
      End If
    End Sub
  End Class
End Namespace
