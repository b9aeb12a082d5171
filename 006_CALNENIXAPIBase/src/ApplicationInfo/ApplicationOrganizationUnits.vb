' Loads organization units and, after a successful save, refreshes the current persona's
' organizations and creates the business-object environment for each unit flagged to get one.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationOrganizationUnits
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnits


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


    Private Sub ApplicationOrganizationUnits_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      If SaveSuccessful Then
        ' The refresh uses the collection's own BusinessContext org and org unit to choose the
        ' persona.
        [Global].Personas(MyBase.BusinessContext.OrgId, MyBase.BusinessContext.OrgUnitId).RefreshOrganizations()

        For Each appOrgUnit As IBusinessObject In Me
          With DirectCast(appOrgUnit, ApplicationOrganizationUnit)
            If .CreateBusinessObjectEnvironment Then
              ThirdPartyInterfaces.BusinessObjectsSecurityManagement.CreateEnvironment(.OrganizationId, .OrganizationUnitId)
            End If
          End With
          ' Every unit is set this way whether or not its flag was on, so the flag cannot be
          ' edited again on these objects after the save.
          appOrgUnit.ReadOnly("CreateBusinessObjectEnvironment") = True
        Next
      End If

    End Sub
  End Class
End Namespace
