Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' Product account defaults, loaded for one organization, organization unit and subsystem.
  ''' </summary>
  <Serializable()> _
  Public Class GLProductAccountDefaults
    Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLProductAccountDefaults

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Fills all product accounts of GL accounts.
    ''' </summary>
    ''' <param name="OrganizationId">Organization Id</param>
    ''' <param name="OrganizationUnitId">Organization Unit Id(Division ID)</param>
    ''' <param name="SubsystemCode">A - Accounts Receivable, I - Accounts Payable</param>
    Public Overrides Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SubsystemCode As String)
      ' The three filters are added before MyBase.Fill so the load is limited to these values.
      Me.Filter.Add("OrganizationID", OrganizationId)
      Me.Filter.Add("OrganizationUnitID", OrganizationUnitId)
      Me.Filter.Add("Subsystem", SubsystemCode)
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Fills the collection with product accounts.
    ''' </summary>
    ''' <param name="OrganizationUnit">Organization Unit.</param>
    ''' <param name="SubsystemCode">A - Accounts Receivable, I- Accounts Payable.</param>
    Public Overloads Sub Fill(ByVal OrganizationUnit As IApplicationOrganizationUnit, ByVal SubsystemCode As String)
      ' Takes both ids from the unit. A Nothing unit throws NullReferenceException.
      Fill(OrganizationUnit.OrganizationId, OrganizationUnit.OrganizationUnitId, SubsystemCode)
    End Sub

  End Class
End Namespace
