' Manages the link between a sales territory and a sales representative, filling customer,
' subsystem and organization data from whichever object created it. Its defaults are set in
' BuildRow from a parent territory or sales rep. BuildRow passes SalesRepId through the overriding
' setter, so a new row also runs the sales rep lookup. Commission percent can only be changed when
' the organization unit's commission rule for the row's Subsystem allows it. Validate checks the
' date range.
Imports CALNENIX.Common
Imports CALNENIX.API.Base.ProductInfo

Namespace SalesForceAutomationInfo

  <Serializable()>
  Public Class SalesForceAutomationSalesTerritorySalesRep
    Inherits Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritorySalesRep

#Region "Constructor region"

#Region "Deserialize region"

    ''' <summary>
    ''' Constructor used only for deserialization.
    ''' </summary>
    ''' <param name="info">SerializationInfo instance that contains the serialized object's data.</param>
    ''' <param name="context">StreamingContext instance that contains the serialization context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region 'Deserialize region

#Region "Public constructor region"

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)

      MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, _
                   ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)

      MyBase.New(Schema)

    End Sub

#End Region 'Public constructor region

#End Region 'Constructor region

#Region "Custom fields region"

#Region "SalesRepId field region"

    ''' <summary>
    ''' SalesRepId property
    ''' </summary>
    Public Overrides Property SalesRepId() As Long
      Get
        Return MyBase.SalesRepId
      End Get
      Set(value As Long)

        'Check for SalesRepInvalid issue
        If Me.ObjectState = Enumerations.BusinessObjectState.New Then

          ' The earlier SalesRepInvalidIssue is cleared before the new id is stored, so
          ' SalesRepInfo below resolves against the new value.
          SalesRepInvalidIssue.Assert(False, Me)
          MyBase.SalesRepId = value

          If Me.SalesRepInfo IsNot Nothing AndAlso _
              Utilities.StringsEqual(Me.SalesRepInfo.SalesRepStatusCodeString, "ACTIVE") Then

            'Set customer data
            If Me.SalesRepInfo.SalesRepSubsystems.Count = 1 Then

              If Me.SalesRepInfo.SalesRepSubsystems(0).EndDate = Date.MinValue OrElse _
                 Me.SalesRepInfo.SalesRepSubsystems(0).EndDate >= App.ServerDateTime.Date Then

                Me.Subsystem = Me.SalesRepInfo.SalesRepSubsystems(0).SubsystemString

              End If

            End If

            Me.MasterCustomerId = Me.SalesRepInfo.MasterCustomerId
            Me.SubCustomerId = Me.SalesRepInfo.SubCustomerId

          ElseIf Me.ParentObject IsNot Nothing AndAlso _
                 TypeOf Me.ParentObject Is API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep AndAlso _
                 DirectCast(Me.ParentObject, API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep).SalesForceAutomationSalesRepId = Me.SalesRepId Then

            'Use the SalesForceAutomationSalesRep values
            Dim objParentObject As API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep = _
                            DirectCast(Me.ParentObject, API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)

            Me.MasterCustomerId = objParentObject.MasterCustomerId
            Me.SubCustomerId = objParentObject.SubCustomerId

            objParentObject = Nothing

          Else
            ' Any other id is rejected: the issue is raised and the stored id is reset to 0.
            SalesRepInvalidIssue.Assert(True, Me)
            MyBase.SalesRepId = 0

          End If

        End If

      End Set
    End Property

#End Region 'SalesRepId field region

#Region "CommissionPercent region"

    Public Overrides Property CommissionPercent() As Decimal
      Get
        Return MyBase.CommissionPercent
      End Get
      Set(value As Decimal)

        ' A value that is not allowed is dropped without raising an issue, and the existing
        ' percent is kept.
        If IsCommisionPercentUpdateable() Then
          MyBase.CommissionPercent = value
        End If

      End Set
    End Property

#End Region 'CommissionPercent region

#End Region 'Custom fields region

#Region "Private methods region"

#Region "IsCommisionPercentUpdateable Function region"

    Private Function IsCommisionPercentUpdateable() As Boolean

      Dim boolIsCommisionPercentUpdateable As Boolean = False

      Dim objApplicationOrganizationUnitSalesCommissionRule As API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission = Nothing

      ' The rule is looked up by the business context's organization and unit, matching on this
      ' row's Subsystem. When no rule matches, the result is False, so setting Subsystem first
      ' affects whether the percent can be changed.
      objApplicationOrganizationUnitSalesCommissionRule = DirectCast(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).SalesCommissions.FindObject("Subsystem", Me.Subsystem), API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission)

      If objApplicationOrganizationUnitSalesCommissionRule IsNot Nothing Then

        If Utilities.StringsEqual(objApplicationOrganizationUnitSalesCommissionRule.DefaultCommissionPercentRuleCodeString, _
                                  "SALES_REP_PCT") Then

          boolIsCommisionPercentUpdateable = True

        End If
      End If

      Return boolIsCommisionPercentUpdateable

    End Function

#End Region 'IsCommisionPercentUpdateable Function region

#End Region 'Private methods region

#Region "BuildRow region"

    Protected Overrides Sub BuildRow()

      Call MyBase.BuildRow()

      If Me.ParentObject IsNot Nothing Then

        If TypeOf Me.ParentObject Is API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Then

          Dim objSalesTerritory As API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory = _
              DirectCast(Me.ParentObject, API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)

          OrganizationId = objSalesTerritory.OrganizationId
          OrganizationUnitId = objSalesTerritory.OrganizationUnitId
          SalesTerritory = objSalesTerritory.SalesTerritory

          objSalesTerritory = Nothing

        ElseIf TypeOf Me.ParentObject Is API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep Then

          Dim objSalesRep As API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep = _
              DirectCast(Me.ParentObject, API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)

          OrganizationId = objSalesRep.OrganizationId
          OrganizationUnitId = objSalesRep.OrganizationUnitId
          ' This assignment goes through the overriding SalesRepId setter, which on a new row
          ' fills Subsystem and customer data or falls back to the parent values assigned just
          ' below.
          SalesRepId = objSalesRep.SalesForceAutomationSalesRepId
          MasterCustomerId = objSalesRep.MasterCustomerId
          SubCustomerId = objSalesRep.SubCustomerId

          objSalesRep = Nothing

        End If

      End If

    End Sub

#End Region 'BuildRow region

#Region "Validate region"

    Public Overrides Sub Validate()

      'Clear any prior invalid end date issues
      BeginAndEndDateIssue.Assert(False, Me)

      'Issue an invalid end date issue when the end date is < than the begin date
      If EndDate > Date.MinValue AndAlso _
         EndDate < BeginDate Then

        BeginAndEndDateIssue.Assert(True, Me)

      End If

      Call MyBase.Validate()

    End Sub

#End Region 'Validate region

  End Class

End Namespace
