' Adds campaign rules on top of the generated campaign object: it checks the parent campaign and
' the date range, and decides when the campaign counts as active or deletable. The tribute fields
' are kept consistent. Setting the tribute type locks or clears the dependent customer fields, and
' setting the tribute contact fills in that contact's primary address. Each property setter writes
' the base value first and then re-runs the matching rule, so issues and read-only flags follow
' every edit. CreateGiftProduct validates the campaign and fund, then hands product creation to
' the matching fund record.
Option Strict On

Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.API.Base.GeneralInfo
Imports ClientDto = CALNENIX.Client.Implementation

Namespace FundRaisingInfo

  ''' <summary>
  ''' default implementations for a <c>FundRaisingCampaign</c> object
  ''' </summary>
  <Serializable()> _
  Public Class FundRaisingCampaign
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCampaign

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Gets or sets the parent campaign; flags an issue if it isn't valid, e.g. it is closed
    ''' </summary>
    Public Overrides Property ParentCampaign() As String
      Get
        Return MyBase.ParentCampaign
      End Get
      Set(ByVal value As String)
        ' The value is stored before the check because IsValidParentCampaign reads ParentCampaign
        ' back.
        MyBase.ParentCampaign = value

        InvalidParentCampaignIssue.Assert(Not IsValidParentCampaign(), Me)
      End Set
    End Property

    Public Overrides Property TributePrimaryContactMasterCustomer() As String
      Get
        Return MyBase.TributePrimaryContactMasterCustomer
      End Get
      Set(ByVal Value As String)
        ' Either half of the contact key can change the matching customer, so both setters
        ' re-derive the address.
        MyBase.TributePrimaryContactMasterCustomer = Value

        ' Auto populate the address.
        SetPrimaryAddressForContact()
      End Set
    End Property

    Public Overrides Property TributePrimaryContactSubCustomer() As Integer
      Get
        Return MyBase.TributePrimaryContactSubCustomer
      End Get
      Set(ByVal Value As Integer)
        MyBase.TributePrimaryContactSubCustomer = Value

        ' Auto populate the address.
        SetPrimaryAddressForContact()
      End Set
    End Property

    Public Overrides Property TributeTypeCode() As CALNENIX.API.Core.ICode
      Get
        Return MyBase.TributeTypeCode
      End Get
      Set(ByVal value As ICode)
        ' When the tribute type becomes empty, all tribute data is wiped before the read-only
        ' flags are recomputed. This leaves the now-locked fields without stale values.
        MyBase.TributeTypeCode = value

        If String.IsNullOrEmpty(TributeTypeCodeString) Then
          ClearTributeAttributes()
        End If

        SetReadOnly()

        ' The issue is raised when a description is present without a tribute type. The same check
        ' is repeated in the description setter so that either edit order reports it.
        InvalidInTributeToDescriptionIssue.Assert(TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0, Me)
      End Set
    End Property

    Public Overrides Property InTributeToDescription() As String
      Get
        Return MyBase.InTributeToDescription
      End Get
      Set(ByVal value As String)
        MyBase.InTributeToDescription = value

        InvalidInTributeToDescriptionIssue.Assert(TributeTypeCodeString.Length = 0 AndAlso InTributeToDescription.Length > 0, Me)
      End Set
    End Property
    ''' <summary>
    ''' Campaign is considered to be active if today is within active interval.
    ''' </summary>
    ''' <returns> return a boolean flag whether the Campaign is active or inactive</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ActiveFlag() As Boolean
      Get
        ' An unset BeginDate or EndDate (Date.MinValue) means no bound on that side. For example,
        ' an unset begin date with an end date of yesterday gives False, and two unset dates give
        ' True. Both bounds are inclusive of the server's current date.
        If BeginDate <> Date.MinValue AndAlso BeginDate > [Global].App.ServerDateTime.Date _
            OrElse EndDate <> Date.MinValue AndAlso EndDate < [Global].App.ServerDateTime.Date Then
          Return False
        End If

        Return True
      End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' <see cref="M:CALNENIX.API.Core.IBusinessObject.Validate"/>
    ''' </summary>
    Public Overrides Sub Validate()
      MyBase.Validate()

      ' Raised only when an end date exists and the begin date is either missing or later than it.
      ' For example, a begin date one week after the end date raises the issue, while a missing
      ' end date never does.
      InvalidStartDateIssue.Assert(EndDate <> Date.MinValue AndAlso (BeginDate = Date.MinValue OrElse BeginDate > EndDate), Me)

      ' Existing campaigns are not re-checked here, so a saved campaign whose parent later closes
      ' still validates. The parent setter still asserts on every change.
      If Me.IsNewObjectFlag Then
        InvalidParentCampaignIssue.Assert(Not IsValidParentCampaign(), Me)
      End If
    End Sub

    ''' <summary>
    ''' <see cref="M:CALNENIX.API.Core.BusinessObject.OnFillComplete"/>
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      SetReadOnly()
    End Sub

    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()

      SetReadOnly()
    End Sub

    Public Overrides ReadOnly Property CanDelete() As Boolean
      Get
        ' New campaigns skip the database lookup in IsDetailExists, because nothing can reference
        ' them yet.
        If Not MyBase.CanDelete OrElse (Not Me.IsNewObjectFlag AndAlso IsDetailExists()) Then
          Return False
        End If

        Return True
      End Get
    End Property

    ''' <summary>
    ''' Step by step:
    ''' 1) Validates inputs.
    ''' 2) Gets fund through fund unique key.
    ''' 3) Calls fund function to create product.
    ''' </summary>
    Public Overrides Function CreateGiftProduct(ByVal ProductCode As String, ByVal Description As String, ByVal GiftType As String, ByVal AvailableDate As Date, ByVal Amount As Decimal, ByVal Fund As String, ByVal CreateMatchingGift As Boolean) As String
      Dim sMessage As String = String.Empty
      Dim rFundRaisingFund As IFundRaisingFund
      Dim hlcFundRaisingFunds As IFundRaisingFunds = Nothing

      rFundRaisingFund = Nothing

      ' An empty message means the inputs passed. Any other text is returned to the caller
      ' unchanged, and no fund lookup runs.
      sMessage = ValidateInputs(Fund)

      If String.IsNullOrEmpty(sMessage) Then
        ' Loads only the fund rows whose Fund value matches, and takes the first match.
        hlcFundRaisingFunds = CType(Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingFunds"), IFundRaisingFunds)

        With hlcFundRaisingFunds
          .Filter.Add("Fund", Fund)
          .Fill()

          ' When no fund matches, sMessage stays empty, so the caller receives the same result as
          ' a call that did nothing.
          If .Count > 0 Then
            rFundRaisingFund = .Item(0)
            sMessage = rFundRaisingFund.CreateGiftProduct(ProductCode, Description, GiftType, AvailableDate, Amount, Me.Campaign, True, String.Empty, False, CreateMatchingGift)
          End If
        End With
      End If

      Return sMessage
    End Function
#End Region

#Region "Private Methods"

    Private Function IsValidParentCampaign() As Boolean
      ' A missing parent, or a campaign that names itself as parent, counts as valid.
      If String.IsNullOrEmpty(ParentCampaign) Then
        Return True
      End If

      If Campaign = ParentCampaign Then
        Return True
      End If

      'use FndCampaign lookup to check whether a parent campaign is closed or not.
      If ParentCampaignInfo Is Nothing Then
        Return False
      End If

      ' Verify the status of the parent campaign. Should not be closed.
      If ParentCampaignInfo.EndDate > Date.MinValue Then
        ' The parent is rejected only when it has a real end date that lies before the current
        ' server date. A parent ending today is still accepted.
        If ParentCampaignInfo.EndDate < [Global].App.ServerDateTime.Date Then
          Return False
        End If
      End If

      Return True
    End Function

    ''' <summary>
    ''' Gets primary address details for tribute primary contact.
    ''' </summary>
    Private Sub SetPrimaryAddressForContact()
      ' When no customer info or primary address is available, the address ID is nulled and the
      ' address type reset to an empty code.
      If Not TributePrimaryContactCustomerInfo Is Nothing AndAlso Not TributePrimaryContactCustomerInfo.PrimaryAddress Is Nothing Then
        ' The address is copied only when the primary address belongs to the same master and sub
        ' customer, and when the ID or the type differs from what is stored. This avoids rewriting
        ' identical values.
        If TributePrimaryContactMasterCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.MasterCustomerId _
           AndAlso TributePrimaryContactSubCustomer = TributePrimaryContactCustomerInfo.PrimaryAddress.SubCustomerId _
           AndAlso (TributePrimaryContactAddressId <> TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressID OrElse TributePrimaryContactAddressTypeCodeString <> TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCodeString) Then
          TributePrimaryContactAddressId = TributePrimaryContactCustomerInfo.PrimaryAddress.CustomerAddressID
          TributePrimaryContactAddressTypeCode = TributePrimaryContactCustomerInfo.PrimaryAddress.AddressTypeCode
        End If
      Else
        SetNull("TributePrimaryContactAddressId")

        TributePrimaryContactAddressTypeCode = New Code()
      End If

      ' Runs in both branches so that the address fields lock whenever the contact master customer
      ' is blank.
      SetAddressIDReadOnly()
    End Sub

    Private Sub SetAddressIDReadOnly()
      [ReadOnly]("TributePrimaryContactAddressId") = TributePrimaryContactMasterCustomer.Length = 0
      [ReadOnly]("TributePrimaryContactAddressTypeCode") = TributePrimaryContactMasterCustomer.Length = 0
    End Sub

    ''' <summary>
    ''' Sets defined fields as read only.
    ''' </summary>
    Private Sub SetReadOnly()
      Dim sTributeTypeCodeId = TributeTypeCodeString

      ' True when no tribute type is set. In that case the in-tribute-to and contact customer
      ' fields become read-only.
      Dim bIsRequired = String.IsNullOrEmpty(sTributeTypeCodeId)

      [ReadOnly]("InTributeToMasterCustomer") = bIsRequired
      [ReadOnly]("InTributeToSubCustomer") = bIsRequired
      [ReadOnly]("TributePrimaryContactMasterCustomer") = bIsRequired
      [ReadOnly]("TributePrimaryContactSubCustomer") = bIsRequired

      SetAddressIDReadOnly()
    End Sub

    Private Function IsDetailExists() As Boolean
      Dim orgId = BusinessContext.OrgId
      Dim orgUnitId = BusinessContext.OrgUnitId

      ' Any matching row in the campaign-related tables makes the campaign count as having
      ' details, and CanDelete then refuses deletion. Each lookup keys on the campaign code under
      ' the current organization and unit.
      If Not FundRaisingCommon.IsRecordExist(orgId, orgUnitId, New String() {"FND_APPEAL_ACTIVITY", "FND_CREDIT", "FND_EXPENSE", "FND_PLANNED_GIVING", "FND_PROPOSAL", "FND630_PROCESSED", "MKT800_FND_APPEAL_ACTIVITY", "PRODUCT", "ORDER_DETAIL"}, "CAMPAIGN", Campaign, True) AndAlso
         Not FundRaisingCommon.IsRecordExist(BusinessContext.OrgId, BusinessContext.OrgUnitId, "RATE_STRUCTURE_DEFAULT", "FND_CAMPAIGN", Campaign, True) AndAlso
         Not FundRaisingCommon.IsRecordExist(BusinessContext.OrgId, BusinessContext.OrgUnitId, "FND700_ESTIMATE", "CAMPAIGN", Campaign, False) AndAlso
         Not FundRaisingCommon.IsRecordExist(BusinessContext.OrgId, BusinessContext.OrgUnitId, New String() {"MKT_LIST_MASTER", "MKT_MARKET_MASTER"}, "CAMPAIGN_CODE", Campaign, True) Then

        Return False
      End If

      Return True
    End Function

    Private Function ValidateInputs(ByVal Fund As String) As String
      Dim sMessage As String = String.Empty

      ' The end-date check returns at once, so a closed campaign reports only that message even
      ' when Fund is also missing. A campaign whose end date is today still passes.
      If EndDate > Date.MinValue AndAlso EndDate < [Global].App.ServerDateTime.Date Then
        sMessage = "Campaign " & Campaign & " cannot be used to create Gift product. Please verify End Date."
        Return sMessage
      End If

      ' The fund is checked only after the campaign's end date has passed the first check.
      If String.IsNullOrEmpty(Fund) Then
        sMessage = "Fund is required."
      End If

      Return sMessage
    End Function

    Private Sub ClearTributeAttributes()
      ' Each value is cleared only when set, so unchanged fields are not touched.
      If Not String.IsNullOrEmpty(InTributeToDescription) Then
        SetNull("InTributeToDescription")
      End If

      If Not String.IsNullOrEmpty(InTributeToMasterCustomer) Then
        SetNull("InTributeToMasterCustomer")
      End If

      If InTributeToSubCustomer <> 0 Then
        ' This assignment goes through the overridden sub-customer setter, which calls
        ' SetPrimaryAddressForContact again.
        InTributeToSubCustomer = 0
      End If

      If Not String.IsNullOrEmpty(Me.TributePrimaryContactMasterCustomer) Then
        SetNull("TributePrimaryContactMasterCustomer")
      End If

      If TributePrimaryContactSubCustomer <> 0 Then
        ' Also passes through the tribute contact setter, which re-runs the primary address step.
        TributePrimaryContactSubCustomer = 0
      End If

      If TributePrimaryContactAddressId <> 0 Then
        SetNull("TributePrimaryContactAddressId")
      End If

      If Not String.IsNullOrEmpty(TributePrimaryContactAddressTypeCodeString) Then
        TributePrimaryContactAddressTypeCode = New CALNENIX.API.Core.Code()
      End If
    End Sub

#End Region

  End Class

End Namespace
