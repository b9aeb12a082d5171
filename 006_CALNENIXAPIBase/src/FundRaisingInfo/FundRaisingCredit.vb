' Adds business rules to fundraising credits, plus a household-member view that shares the product
' type description logic. Editing the product, appeal, campaign, fund or soft-credit flag of a new
' credit re-derives the acknowledgement letter, salutation and signor. It searches the product,
' appeal, campaign and fund in that order, and the first source with a matching soft or hard
' default wins. SetDefaults fills a new credit from the batch date and, when the credit sits under
' an order detail, from that line. FillCompleted locks fields on saved order credits and sets the
' customer-required flags from the credit type.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports System.Collections.Generic
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo.CustomerRoleImpl
Imports CALNENIX.API.Base.CustomerInfo

Namespace FundRaisingInfo

  ''' <summary>
  ''' default implementations for a <c>FundRaisingCredit</c> object
  ''' </summary>
  <Serializable()> _
  Public Class FundRaisingCredit
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCredit

#Region "Member Variables"
    ''' <summary>
    ''' Lazily built lookup of FND product type codes. It is created once per credit by
    ''' GetProductTypeDescription and then reused.
    ''' </summary>
    Private _FundraisingProductType As AppCode
#End Region
#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
      With Me
        ' Credits created inside a collection start dated on the server's current date and carry
        ' the caller's organization and unit.
        .TransactionDate = [Global].App.ServerDateTime.Date
        .OrganizationId = Me.BusinessContext.OrgId
        .OrganizationUnitId = Me.BusinessContext.OrgUnitId

      End With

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
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.ProductTypeDescription"/>
    ''' </summary>
    Public Overrides ReadOnly Property ProductTypeDescription() As String
      Get
        ' The description comes from the first available source: the linked product, then the
        ' linked order line, then the FND product type code table. If the order branch is taken
        ' but the order line has no type, an empty string is returned without trying the code
        ' table.
        If ProductId > 0 AndAlso Not ProductInfo.ProductTypeCode Is Nothing Then
          Return ProductInfo.ProductTypeCode.Description
        ElseIf OrderNumber.Length > 0 AndAlso Not OrderDetailInfo Is Nothing Then
          If Not OrderDetailInfo.ProductTypeCode Is Nothing Then
            Return OrderDetailInfo.ProductTypeCode.Description
          End If
        ElseIf ProductTypeCode.Length > 0 Then
          Return GetProductTypeDescription()
        End If
        Return String.Empty
      End Get
    End Property

    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.CreditRecipientName"/>
    ''' </summary>
    Public Overrides ReadOnly Property CreditRecipientName() As String
      Get
        If CustomerInfo Is Nothing Then
          Return String.Empty
        Else
          Return CustomerInfo.LabelName
        End If
      End Get
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.ProductTypeCode"/>
    ''' Also sets the description if new
    ''' </summary>
    Public Overrides Property ProductTypeCode() As String
      Get
        Return MyBase.ProductTypeCode
      End Get
      Set(ByVal value As String)
        MyBase.ProductTypeCode = value
        ' Only new credits with a blank Description get the type's description copied in, so
        ' user-entered text and saved credits keep theirs.
        If Me.IsNewObjectFlag Then
          If String.IsNullOrEmpty(Description) Then
            Description = Me.GetProductTypeDescription
          End If

        End If
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.CreditTypeCode"/>
    ''' Also makes master customerid and subcustomerid required
    ''' </summary>
    Public Overrides Property CreditTypeCode() As CALNENIX.API.Core.ICode
      Get
        Return MyBase.CreditTypeCode
      End Get
      Set(ByVal value As CALNENIX.API.Core.ICode)
        MyBase.CreditTypeCode = value

        ' Only the MANUAL credit type requires a customer; any other type clears both Required
        ' flags.
        Me.Required("MasterCustomerId") = Equals(Me.CreditTypeCodeString, "MANUAL")
        Me.Required("SubCustomerId") = Equals(Me.CreditTypeCodeString, "MANUAL")
      End Set

    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.ProductId"/>
    ''' calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Property ProductId() As Int64
      Get

        Return MyBase.ProductId
      End Get
      Set(ByVal Value As Int64)
        MyBase.ProductId = Value
        ' Each of these five setters stores its value and then re-runs the acknowledgement
        ' defaulting, which acts on new credits only.
        SetDefaultAckStandardLetterInfo()
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.Appeal"/>
    ''' calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Property Appeal() As String
      Get
        Return MyBase.Appeal
      End Get
      Set(ByVal Value As String)
        MyBase.Appeal = Value
        SetDefaultAckStandardLetterInfo()
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.Campaign"/>
    ''' calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Property Campaign() As String
      Get
        Return MyBase.Campaign
      End Get
      Set(ByVal Value As String)
        MyBase.Campaign = Value
        SetDefaultAckStandardLetterInfo()
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.Fund"/>
    ''' calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Property Fund() As String
      Get
        Return MyBase.Fund
      End Get
      Set(ByVal Value As String)
        MyBase.Fund = Value
        SetDefaultAckStandardLetterInfo()
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.SoftCreditFlag"/>
    ''' calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Property SoftCreditFlag() As Boolean
      Get
        Return MyBase.SoftCreditFlag
      End Get
      Set(ByVal value As Boolean)
        MyBase.SoftCreditFlag = value
        SetDefaultAckStandardLetterInfo()
      End Set
    End Property
    ''' <summary>
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.CreditAmount"/>
    ''' </summary>
    Public Overrides Property CreditAmount() As Decimal
      Get
        Return MyBase.CreditAmount
      End Get
      Set(ByVal value As Decimal)
        Dim decOldCreditAmount As Decimal = MyBase.CreditAmount

        Dim sIssueKey As String = String.Empty

        ' The new amount is stored first. If it exceeds the linked order line's BaseTotalAmount,
        ' the over-amount issue is raised and inspected.
        MyBase.CreditAmount = value

        If Not OrderDetailInfo Is Nothing AndAlso OrderDetailInfo.BaseTotalAmount < value Then
          GreaterCreditAmountIssue.Assert(True, Me)
          sIssueKey = GreaterCreditAmountIssue.GetKey(Me)
          ' A response whose StandardResponseValue is 4 caps the amount at the order total; any
          ' other or missing response keeps the entered value. For example, with a total of 100,
          ' entering 150 and getting response 4 stores 100.
          If Me.ValidationIssues.Item(sIssueKey).Responded AndAlso Me.ValidationIssues.Item(sIssueKey).Response.StandardResponseValue = 4 Then
            MyBase.CreditAmount = OrderDetailInfo.BaseTotalAmount
          Else
            MyBase.CreditAmount = value
          End If
          ' The issue is removed after it has been acted on, so it does not remain in
          ' ValidationIssues for later validation.
          Me.ValidationIssues.Remove(sIssueKey)
        End If
      End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' <see cref="M:CALNENIX.API.Core.BusinessObject.SetDefaults"/>
    ''' also calls <see cref="M:SetDefaultAckStandardLetterInfo"/>
    ''' </summary>
    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()

      ' An open financial batch for the organization and unit supplies the transaction date.
      ' Without one, the server's current date is used.
      If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
        Me.TransactionDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
      Else
        Me.TransactionDate = [Global].App.ServerDateTime.Date

      End If

      ' This changes the code on the existing code object, so the CreditTypeCode setter and its
      ' Required flags are not run here.
      Me.CreditTypeCode.Code = "MANUAL"

      ' Runs through the SoftCreditFlag setter, which derives soft-credit acknowledgement
      ' defaults.
      Me.SoftCreditFlag = True

      ' Credits created under an order line copy that line's donor, appeal, fund, campaign,
      ' activity and total amount, and are marked as payment-independent donations.
      If Not Me.Container Is Nothing AndAlso Not Me.Container.ParentObject Is Nothing AndAlso TypeOf Me.Container.ParentObject Is API.OrderInfo.IOrderDetail Then

        Dim rOrderDetail As API.OrderInfo.IOrderDetail

        rOrderDetail = CType(Me.Container.ParentObject, API.OrderInfo.IOrderDetail)

        Me.DonorName = rOrderDetail.ShipCustomer.LabelName

        Me.PaymentBasedFlag = False

        Me.RecordTypeCode = Me.RecordTypeCode.List("DONATION").ToCodeObject

        Me.Appeal = rOrderDetail.Appeal

        Me.Fund = rOrderDetail.Fund

        Me.Campaign = rOrderDetail.Campaign

        Me.AppealActivityCode = rOrderDetail.AppealActivityCode

        ' Equal to the line total, so the over-amount check in the CreditAmount setter does not
        ' fire.
        Me.CreditAmount = rOrderDetail.BaseTotalAmount


      End If

      ' Runs once more after all defaults are set, so credits created without an order line also
      ' get acknowledgement defaults.
      SetDefaultAckStandardLetterInfo()

    End Sub

    Public Overrides Sub FillCompleted()
      MyBase.FillCompleted()

      ' Set defined attributes as readonly for sales order credits.
      If Not Me.IsNewObjectFlag AndAlso Me.OrderNumber.Length > 0 Then
        ' Saved credits that came from a sales order become read-only on every field copied from
        ' the order.
        Me.ReadOnly("AppealActivityCode") = True
        Me.ReadOnly("Appeal") = True
        Me.ReadOnly("TransactionDate") = True
        Me.ReadOnly("ProductTypeCode") = True
        Me.ReadOnly("Description") = True
        Me.ReadOnly("Campaign") = True
        Me.ReadOnly("Fund") = True
        Me.ReadOnly("SoftCreditFlag") = True
        Me.ReadOnly("CreditAmount") = True
        Me.ReadOnly("DonorName") = True
      End If

      ' Repeated here because values loaded from storage do not pass through the CreditTypeCode
      ' setter.
      Me.Required("MasterCustomerId") = Equals(Me.CreditTypeCodeString, "MANUAL")
      Me.Required("SubCustomerId") = Equals(Me.CreditTypeCodeString, "MANUAL")
    End Sub

    ''' <summary>
    ''' <see cref="M:CALNENIX.API.Core.BusinessObject.Validate"/>
    ''' </summary>
    Public Overrides Sub Validate()
      MyBase.Validate()

      ' Validates the customer fields before the salutation is adjusted.
      CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

      If Me.IsNewObjectFlag Then
        If Not Me.CustomerInfo Is Nothing Then
          ' The salutation is corrected only for new credits that have a customer and no
          ' validation errors so far.
          If Me.ValidationIssues.ErrorCount = 0 Then
            SetValidCustomerSalutationType()
          End If
        End If
      End If

    End Sub
#End Region

#Region "Overridable"
#End Region

#Region "Functions"
    Private Function GetProductTypeDescription() As String
      If _FundraisingProductType Is Nothing Then
        _FundraisingProductType = New AppCode(Nothing, Nothing, "FND", "PRODUCT_TYPE")
      End If
      ' Returns an empty string when the current ProductTypeCode is not in the FND PRODUCT_TYPE
      ' list.
      If Not _FundraisingProductType Is Nothing AndAlso Not _FundraisingProductType.List.Item(ProductTypeCode) Is Nothing Then
        Return _FundraisingProductType.List.Item(ProductTypeCode).Description
      End If
      Return String.Empty
    End Function

    Private Sub SetDefaultAckStandardLetterInfo()

      ' Saved credits keep their acknowledgement values; only new ones are re-derived.
      If Me.IsNewObjectFlag Then

        ' Clearing first makes every call start fresh. The value set by the earliest matching
        ' source then holds, because each later block runs only while the letter ID is still
        ' empty.
        AckStandardLetterIdString = ""

        ' The product's defaults take priority over the appeal, campaign and fund.
        If Not FndProductInfo Is Nothing Then

          If SoftCreditFlag Then
            ' Should default soft credit procedures to product if it exists.
            If FndProductInfo.DefaultSoftCreditAckStandardLetterIdString.Length > 0 Then
              ' The salutation and signor are taken from the same source as the letter, so all
              ' three stay consistent.
              AckStandardLetterId = AckStandardLetterId.List(FndProductInfo.DefaultSoftCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(FndProductInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(FndProductInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          ElseIf Not SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then

            ' Should default hard credit procedure if it does not already have procedure to product if it exists.
            If FndProductInfo.DefaultHardCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(FndProductInfo.DefaultHardCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(FndProductInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(FndProductInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          End If

        End If

        ' Default acknowledgement procedures to appeal if a procedure is not set.
        If Not AppealInfo Is Nothing AndAlso AckStandardLetterIdString.Length = 0 Then

          ' The appeal is checked second. SoftCreditFlag chooses between its soft and hard
          ' defaults, and a blank default for the chosen kind leaves the search open for the
          ' campaign.
          If SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then
            ' Should default soft credit procedures if set.
            If AppealInfo.DefaultSoftCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(AppealInfo.DefaultSoftCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(AppealInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(AppealInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          ElseIf Not SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then

            ' Should default hard credit procedures if set.
            If AppealInfo.DefaultHardCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(AppealInfo.DefaultHardCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(AppealInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(AppealInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If
          End If

        End If

        ' Default acknowledgement procedures to campaign if a procedure is not set.
        If Not CampaignInfo Is Nothing AndAlso AckStandardLetterIdString.Length = 0 Then

          ' The campaign is checked third, with the same soft or hard choice, and only when
          ' neither product nor appeal supplied a letter.
          If SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then
            ' Should default soft credit procedure if it set.
            If CampaignInfo.DefaultSoftCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(CampaignInfo.DefaultSoftCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(CampaignInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(CampaignInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          ElseIf Not SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then

            ' Should default hard credit procedure if it set.
            If CampaignInfo.DefaultHardCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(CampaignInfo.DefaultHardCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(CampaignInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(CampaignInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          End If

        End If

        ' Default acknowledgement procedures to fund if a procedure is not set.
        If Not FundInfo Is Nothing AndAlso AckStandardLetterIdString.Length = 0 Then

          ' The fund is checked last. If it also has no default for the chosen credit kind, the
          ' letter ID stays empty.
          If SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then
            ' Should default soft credit procedure if it set.
            If FundInfo.DefaultSoftCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(FundInfo.DefaultSoftCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(FundInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(FundInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If
          ElseIf Not SoftCreditFlag AndAlso AckStandardLetterIdString.Length = 0 Then

            ' Should default hard credit procedure if it set.
            If FundInfo.DefaultHardCreditAckStandardLetterIdString.Length > 0 Then
              AckStandardLetterId = AckStandardLetterId.List(FundInfo.DefaultHardCreditAckStandardLetterIdString).ToCodeObject
              SalutationTypeCode = SalutationTypeCode.List(FundInfo.DefaultSalutationCodeString).ToCodeObject
              AckLetterSignorCode = AckLetterSignorCode.List(FundInfo.DefaultAckLetterSignorCodeString).ToCodeObject
            End If

          End If

        End If

      End If
    End Sub

    ''' <summary>
    ''' If existing salutation type doesn't exist for a customer (retrieved from lob database), default one is set.
    ''' Existing salutation type is wrongly reset while changing customer.
    ''' </summary>
    Private Sub SetValidCustomerSalutationType()
      ' Stays empty unless a salutation is found below, which makes the final assignment select
      ' the empty list entry.
      Dim sSalutationCodeId As String = String.Empty
      Dim rCustomerSalutation As ICustomerSalutation = Nothing

      ' if salutation type code is set for fundraising credit and salutations exist for customer
      If SalutationTypeCodeString.Length > 0 AndAlso Me.CustomerInfo.Salutations.Count > 0 Then
        ' search for existing salutation type in customer's salutations
        rCustomerSalutation = CType(Me.CustomerInfo.Salutations.FindObject("SalutationTypeCode", SalutationTypeCodeString), ICustomerSalutation)
        ' The credit's current salutation type is kept when the customer has it. Otherwise the
        ' customer's salutation flagged as default is used.
        If Not rCustomerSalutation Is Nothing Then
          sSalutationCodeId = rCustomerSalutation.SalutationTypeCodeString
        Else
          ' set default salutation type if salutation type doesn't exist in customer's salutation list
          rCustomerSalutation = CType(Me.CustomerInfo.Salutations.FindObject("DefaultFlag", True), ICustomerSalutation)
          If Not rCustomerSalutation Is Nothing Then
            sSalutationCodeId = rCustomerSalutation.SalutationTypeCodeString
          End If
        End If
      End If
      ' Runs even when no type was set or the customer has no salutations. In that case
      ' sSalutationCodeId is empty.
      SalutationTypeCode = SalutationTypeCode.List(sSalutationCodeId).ToCodeObject
    End Sub

#End Region

  End Class

  ''' <summary>
  ''' Household-member view of a credit, adding only the product type description.
  ''' </summary>
  <Serializable()> _
   Public Class FundRaisingCreditHouseholdMemberView
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCreditHouseholdMemberView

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
    ''' <see cref="P:CALNENIX.API.Base.FundRaisingInfo.FundRaisingCredit.ProductTypeDescription"/>
    ''' </summary>
    Public Overrides ReadOnly Property ProductTypeDescription() As String
      Get
        ' Same precedence as the credit's description. Here, though, an order line without a
        ' product type falls through to the code-table lookup.
        If ProductId > 0 AndAlso Not ProductInfo.ProductTypeCode Is Nothing Then
          Return ProductInfo.ProductTypeCode.Description
        ElseIf OrderNumber.Length > 0 AndAlso Not OrderDetailInfo Is Nothing AndAlso Not OrderDetailInfo.ProductTypeCode Is Nothing Then
          Return OrderDetailInfo.ProductTypeCode.Description
        ElseIf ProductTypeCode.Length > 0 Then
          Return GetProductTypeDescription()
        End If
        Return String.Empty
      End Get
    End Property

#End Region

#Region "Methods"
    Private Function GetProductTypeDescription() As String
      ' Reads the description from the shared application data cache rather than building a
      ' per-object code list.
      Dim applCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "PRODUCT_TYPE", ProductTypeCode)

      If Not applCode Is Nothing Then
        Return applCode.Description
      End If

      Return String.Empty
    End Function

#End Region

  End Class

End Namespace
