' Maps one planned-giving record onto named values held by the Core.BusinessObject base class and
' exposes them through the IFundRaisingPlannedGiving interface. Every property after ContainerType
' reads by passing its own name to the base Getter, and each writable one stores by passing that
' name to Setter. Seven code-typed properties each have a String twin that reads the code's text
' form and writes by looking the text up in the current code's List. The shared
' PropertyDescriptors function gives binding code the bindable descriptors of the interface's API
' type, in a fixed order that starts with the 55 names listed there.
Imports System.ComponentModel

Namespace FundRaisingInfo

  ''' <summary>
  ''' The Serializable attribute pairs with the SerializationInfo constructor below, which hands the
  ''' stream to the base class to rebuild state. The Description text names the class for
  ''' component-model consumers such as designers.
  ''' </summary>
  <System.Serializable(), Description("FundRaising Planned Giving")> _
  Public Class FundRaisingPlannedGiving
    Inherits Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving

    ''' <summary>
    ''' Builds a standalone object with no owning collection and no source row; any setup is left to
    ''' the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to an owning collection without a data row, by passing Nothing as the
    ''' row to the base constructor. This is the same path as the next overload with an empty row.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the object to an owning collection and seeds it from an existing DataRow; how the
    ''' row's values reach Getter is decided in the base class.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema description alone, with no container or row.
    ''' </summary>
    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region "Clipper generated code - do not modify"

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; removing it would stop the
    ''' object from being rebuilt from a serialized stream, because all state is restored by the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type owns objects of this kind, here the plural
    ''' FundRaisingPlannedGivings, so the base can match containers to items.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(FundRaisingPlannedGivings)
      End Get
    End Property

    ''' <summary>
    ''' Template for the string properties: the getter casts whatever Getter returns for the key
    ''' "OrganizationId" with CType, and the setter passes the value under the same key. The key
    ''' string must match the property name, because PropertyDescriptors lists the same names.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' For value types such as Integer, CType turns a Nothing from Getter into 0, so an unset
    ''' SubCustomerId reads as 0 and cannot be told apart from a stored 0.
    ''' </summary>
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Holds the code object itself; the matching PlanTypeCodeString property below reads and
    ''' writes the same "PlanTypeCode" key in text form.
    ''' </summary>
    Public Overridable Property PlanTypeCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanTypeCode
      Get
        Return CType(Getter("PlanTypeCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("PlanTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Not Overridable, unlike PlanTypeCode, so a subclass changes behaviour through the typed
    ''' property, which this setter calls, rather than here.
    ''' </summary>
    Public Property PlanTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanTypeCodeString
      Get
        ' The extra True argument asks Getter for a string form of the stored code instead of the
        ' code object; the same two-argument call is used by every String twin.
        Return CType(Getter("PlanTypeCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Reads the current PlanTypeCode first and uses its List to find the entry keyed by Value,
        ' then converts that entry with ToCodeObject and assigns it through the typed property.
        ' The current code object must therefore be non-Nothing before the text setter is used,
        ' and Value must be a key its List accepts.
        PlanTypeCode = PlanTypeCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    ''' <summary>
    ''' Decimal amounts follow the same pattern: CType turns a Nothing from Getter into 0D, so an
    ''' unset PrincipalAmount reads as zero.
    ''' </summary>
    Public Overridable Property PrincipalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PrincipalAmount
      Get
        Return CType(Getter("PrincipalAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("PrincipalAmount", Value)
      End Set
    End Property

    Public Overridable Property CostBasis() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.CostBasis
      Get
        Return CType(Getter("CostBasis"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("CostBasis", Value)
      End Set
    End Property

    Public Overridable Property InterestRate() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.InterestRate
      Get
        Return CType(Getter("InterestRate"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("InterestRate", Value)
      End Set
    End Property

    Public Overridable Property PayoutRate() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PayoutRate
      Get
        Return CType(Getter("PayoutRate"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("PayoutRate", Value)
      End Set
    End Property

    ''' <summary>
    ''' Code object for the asset type, shared through the "AssetTypeCode" key with
    ''' AssetTypeCodeString below.
    ''' </summary>
    Public Overridable Property AssetTypeCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AssetTypeCode
      Get
        Return CType(Getter("AssetTypeCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("AssetTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of AssetTypeCode, read with the string flag on Getter.
    ''' </summary>
    Public Property AssetTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AssetTypeCodeString
      Get
        Return CType(Getter("AssetTypeCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Same lookup as PlanTypeCodeString: it needs a current AssetTypeCode to reach its List,
        ' and the result is stored by calling the overridable AssetTypeCode setter.
        AssetTypeCode = AssetTypeCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property PayoutFrequencyCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PayoutFrequencyCode
      Get
        Return CType(Getter("PayoutFrequencyCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("PayoutFrequencyCode", Value)
      End Set
    End Property

    Public Property PayoutFrequencyCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PayoutFrequencyCodeString
      Get
        Return CType(Getter("PayoutFrequencyCode", True), String)
      End Get
      Set(ByVal Value As String)
        PayoutFrequencyCode = PayoutFrequencyCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property TermsInYears() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.TermsInYears
      Get
        Return CType(Getter("TermsInYears"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("TermsInYears", Value)
      End Set
    End Property

    ''' <summary>
    ''' For Date properties, CType turns a Nothing from Getter into the default Date, midnight on 1
    ''' January of year 1, so unset dates read as that value rather than failing.
    ''' </summary>
    Public Overridable Property FirstPaymentDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.FirstPaymentDate
      Get
        Return CType(Getter("FirstPaymentDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("FirstPaymentDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' Code object for the plan status; PlanStatusCodeString below shares its "PlanStatusCode" key.
    ''' </summary>
    Public Overridable Property PlanStatusCode() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanStatusCode
      Get
        Return CType(Getter("PlanStatusCode"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("PlanStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of PlanStatusCode. Its setter changes only the code, not PlanStatusDate, which
    ''' callers must set themselves.
    ''' </summary>
    Public Property PlanStatusCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanStatusCodeString
      Get
        Return CType(Getter("PlanStatusCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Looks the text up in the List of the current PlanStatusCode, then stores the converted
        ' code through the typed property.
        PlanStatusCode = PlanStatusCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property PlanStatusDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanStatusDate
      Get
        Return CType(Getter("PlanStatusDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("PlanStatusDate", Value)
      End Set
    End Property

    Public Overridable Property RecordCreationDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.RecordCreationDate
      Get
        Return CType(Getter("RecordCreationDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("RecordCreationDate", Value)
      End Set
    End Property

    Public Overridable Property TransferDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.TransferDate
      Get
        Return CType(Getter("TransferDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("TransferDate", Value)
      End Set
    End Property

    Public Overridable Property ValuationDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ValuationDate
      Get
        Return CType(Getter("ValuationDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("ValuationDate", Value)
      End Set
    End Property

    Public Overridable Property Trustee() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Trustee
      Get
        Return CType(Getter("Trustee"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Trustee", Value)
      End Set
    End Property

    Public Overridable Property StaffAssigned() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.StaffAssigned
      Get
        Return CType(Getter("StaffAssigned"), String)
      End Get
      Set(ByVal Value As String)
        Setter("StaffAssigned", Value)
      End Set
    End Property

    Public Overridable Property Beneficiary1() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Beneficiary1
      Get
        Return CType(Getter("Beneficiary1"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Beneficiary1", Value)
      End Set
    End Property

    Public Overridable Property Beneficiary2() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Beneficiary2
      Get
        Return CType(Getter("Beneficiary2"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Beneficiary2", Value)
      End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' The first of five audit values (AddedBy, AddedOn, ChangedBy, ChangedOn, ConcurrencyId) with
    ''' a getter only, so this class offers no way to write them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only Long taken from the "ConcurrencyId" key; a Nothing from Getter becomes 0L through
    ''' CType.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' Writable string plan identifier, stored under "PlanId" like the other plain fields.
    ''' </summary>
    Public Overridable Property PlanId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlanId
      Get
        Return CType(Getter("PlanId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PlanId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Campaign, Fund and Appeal repeat the code-plus-text pattern; each also has a read-only *Info
    ''' property further down, read under a separate key.
    ''' </summary>
    Public Overridable Property Campaign() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Campaign
      Get
        Return CType(Getter("Campaign"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("Campaign", Value)
      End Set
    End Property

    ''' <summary>
    ''' Text view of Campaign through the string flag on Getter.
    ''' </summary>
    Public Property CampaignString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.CampaignString
      Get
        Return CType(Getter("Campaign", True), String)
      End Get
      Set(ByVal Value As String)
        ' Needs a current Campaign code to reach the lookup List; the same holds for the Fund and
        ' Appeal text setters below.
        Campaign = Campaign.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Fund() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Fund
      Get
        Return CType(Getter("Fund"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("Fund", Value)
      End Set
    End Property

    Public Property FundString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.FundString
      Get
        Return CType(Getter("Fund", True), String)
      End Get
      Set(ByVal Value As String)
        Fund = Fund.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Appeal() As Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Appeal
      Get
        Return CType(Getter("Appeal"), Core.ICode)
      End Get
      Set(ByVal Value As Core.ICode)
        Setter("Appeal", Value)
      End Set
    End Property

    Public Property AppealString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AppealString
      Get
        Return CType(Getter("Appeal", True), String)
      End Get
      Set(ByVal Value As String)
        Appeal = Appeal.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Read-only related customer object taken from the "PlannedGivingCustomer" key; nothing in
    ''' this class sets it.
    ''' </summary>
    Public Overridable ReadOnly Property PlannedGivingCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlannedGivingCustomer
      Get
        Return CType(Getter("PlannedGivingCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    Public Overridable Property ExecutorName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ExecutorName
      Get
        Return CType(Getter("ExecutorName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ExecutorName", Value)
      End Set
    End Property

    Public Overridable Property ExecutorPhone() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ExecutorPhone
      Get
        Return CType(Getter("ExecutorPhone"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ExecutorPhone", Value)
      End Set
    End Property

    Public Overridable Property ExecutorFax() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ExecutorFax
      Get
        Return CType(Getter("ExecutorFax"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ExecutorFax", Value)
      End Set
    End Property

    Public Overridable Property ExecutorEmailAddress() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ExecutorEmailAddress
      Get
        Return CType(Getter("ExecutorEmailAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ExecutorEmailAddress", Value)
      End Set
    End Property

    ''' <summary>
    ''' The calculated-looking amounts from here on (deduction, payment, tax-free, ordinary income)
    ''' are plain stored values; the class performs no arithmetic between them.
    ''' </summary>
    Public Overridable Property CharitableDeductionAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.CharitableDeductionAmount
      Get
        Return CType(Getter("CharitableDeductionAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("CharitableDeductionAmount", Value)
      End Set
    End Property

    Public Overridable Property AnnualPaymentAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AnnualPaymentAmount
      Get
        Return CType(Getter("AnnualPaymentAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("AnnualPaymentAmount", Value)
      End Set
    End Property

    Public Overridable Property TaxFreePortionAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.TaxFreePortionAmount
      Get
        Return CType(Getter("TaxFreePortionAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("TaxFreePortionAmount", Value)
      End Set
    End Property

    Public Overridable Property OrdinaryIncomeAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.OrdinaryIncomeAmount
      Get
        Return CType(Getter("OrdinaryIncomeAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("OrdinaryIncomeAmount", Value)
      End Set
    End Property

    ''' <summary>
    ''' Birth date of the first beneficiary; an unset value reads as the default Date through CType.
    ''' </summary>
    Public Overridable Property Beneficiary1BirthDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Beneficiary1BirthDate
      Get
        Return CType(Getter("Beneficiary1BirthDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("Beneficiary1BirthDate", Value)
      End Set
    End Property

    Public Overridable Property Beneficiary2BirthDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Beneficiary2BirthDate
      Get
        Return CType(Getter("Beneficiary2BirthDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("Beneficiary2BirthDate", Value)
      End Set
    End Property

    Public Overridable Property AnnualIncomeAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AnnualIncomeAmount
      Get
        Return CType(Getter("AnnualIncomeAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("AnnualIncomeAmount", Value)
      End Set
    End Property

    Public Overridable Property FundRateOfReturnPct() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.FundRateOfReturnPct
      Get
        Return CType(Getter("FundRateOfReturnPct"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("FundRateOfReturnPct", Value)
      End Set
    End Property

    Public Overridable Property AnnuityRatePct() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AnnuityRatePct
      Get
        Return CType(Getter("AnnuityRatePct"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("AnnuityRatePct", Value)
      End Set
    End Property

    Public Overridable Property DepreciableValueAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.DepreciableValueAmount
      Get
        Return CType(Getter("DepreciableValueAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("DepreciableValueAmount", Value)
      End Set
    End Property

    Public Overridable Property UsefulLifeInYears() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.UsefulLifeInYears
      Get
        Return CType(Getter("UsefulLifeInYears"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("UsefulLifeInYears", Value)
      End Set
    End Property

    Public Overridable Property SalvageValueAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.SalvageValueAmount
      Get
        Return CType(Getter("SalvageValueAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("SalvageValueAmount", Value)
      End Set
    End Property

    Public Overridable Property PlannedGivingProfessionalMasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlannedGivingProfessionalMasterCustomerId
      Get
        Return CType(Getter("PlannedGivingProfessionalMasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PlannedGivingProfessionalMasterCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Pairs with PlannedGivingProfessionalMasterCustomerId as a two-part identifier, stored
    ''' independently; setting one does not change the other or PlannedGivingProfessionalCustomer.
    ''' </summary>
    Public Overridable Property PlannedGivingProfessionalSubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlannedGivingProfessionalSubCustomerId
      Get
        Return CType(Getter("PlannedGivingProfessionalSubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("PlannedGivingProfessionalSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property PlannedGivingProfessionalName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlannedGivingProfessionalName
      Get
        Return CType(Getter("PlannedGivingProfessionalName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PlannedGivingProfessionalName", Value)
      End Set
    End Property

    Public Overridable Property StaffUserId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.StaffUserId
      Get
        Return CType(Getter("StaffUserId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("StaffUserId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Read-only customer object under its own key, separate from the two professional identifier
    ''' properties above.
    ''' </summary>
    Public Overridable ReadOnly Property PlannedGivingProfessionalCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.PlannedGivingProfessionalCustomer
      Get
        Return CType(Getter("PlannedGivingProfessionalCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    ''' <summary>
    ''' Read-only security user under the "Staff" key; it is a different key from StaffUserId and
    ''' StaffAssigned, which are plain strings.
    ''' </summary>
    Public Overridable ReadOnly Property Staff() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Staff
      Get
        Return CType(Getter("Staff"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
      End Get
    End Property

    ''' <summary>
    ''' Read-only customer activities collection taken from the "Activities" key.
    ''' </summary>
    Public Overridable ReadOnly Property Activities() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.Activities
      Get
        Return CType(Getter("Activities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
      End Get
    End Property

    Public Overridable Property DonorDeathDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.DonorDeathDate
      Get
        Return CType(Getter("DonorDeathDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("DonorDeathDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' FundInfo, AppealInfo and CampaignInfo return related objects typed by their own interfaces,
    ''' each under a key distinct from the Fund, Appeal and Campaign codes.
    ''' </summary>
    Public Overridable ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.FundInfo
      Get
        Return CType(Getter("FundInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
      End Get
    End Property

    Public Overridable ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.AppealInfo
      Get
        Return CType(Getter("AppealInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
      End Get
    End Property

    Public Overridable ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.CampaignInfo
      Get
        Return CType(Getter("CampaignInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
      End Get
    End Property

    Public Overridable Property ExecutorAddress() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving.ExecutorAddress
      Get
        Return CType(Getter("ExecutorAddress"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ExecutorAddress", Value)
      End Set
    End Property
#End Region


    ''' <summary>
    ''' Builds the property descriptor list used for data binding: it asks the type cache for the
    ''' bindable properties of the API type behind IFundRaisingPlannedGiving and returns them
    ''' reordered by the names array.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim props As PropertyDescriptorCollection
      ' Upper bound 54 gives 55 slots, indexes 0 through 54. Adding a property name means raising
      ' this bound, since assigning names(55) into this array would throw
      ' IndexOutOfRangeException.
      Dim names(54) As String
      ' One-element filter array: only descriptors that carry a matching attribute are returned by
      ' GetProperties.
      Dim attrs(0) As Attribute

      ' BindableAttribute(True) as the filter keeps the properties marked bindable and leaves out
      ' the rest.
      attrs(0) = New BindableAttribute(True)

      ' The order of these assignments is the order binding consumers see. OrganizationId at index
      ' 0 comes first, OrganizationUnitId second, and so on down to ExecutorAddress at index 54.
      names(0) = "OrganizationId"
      names(1) = "OrganizationUnitId"
      names(2) = "MasterCustomerId"
      names(3) = "SubCustomerId"
      names(4) = "PlanTypeCode"
      names(5) = "Description"
      names(6) = "PrincipalAmount"
      names(7) = "CostBasis"
      names(8) = "InterestRate"
      names(9) = "PayoutRate"
      names(10) = "AssetTypeCode"
      names(11) = "PayoutFrequencyCode"
      names(12) = "TermsInYears"
      names(13) = "FirstPaymentDate"
      names(14) = "PlanStatusCode"
      names(15) = "PlanStatusDate"
      names(16) = "RecordCreationDate"
      names(17) = "TransferDate"
      names(18) = "ValuationDate"
      names(19) = "Trustee"
      names(20) = "StaffAssigned"
      names(21) = "Beneficiary1"
      names(22) = "Beneficiary2"
      names(23) = "Comments"
      names(24) = "AddedBy"
      names(25) = "AddedOn"
      names(26) = "ChangedBy"
      names(27) = "ChangedOn"
      names(28) = "ConcurrencyId"
      names(29) = "PlanId"
      names(30) = "Campaign"
      names(31) = "Fund"
      names(32) = "Appeal"
      names(33) = "ExecutorName"
      names(34) = "ExecutorPhone"
      names(35) = "ExecutorFax"
      names(36) = "ExecutorEmailAddress"
      names(37) = "CharitableDeductionAmount"
      names(38) = "AnnualPaymentAmount"
      names(39) = "TaxFreePortionAmount"
      names(40) = "OrdinaryIncomeAmount"
      names(41) = "Beneficiary1BirthDate"
      names(42) = "Beneficiary2BirthDate"
      names(43) = "AnnualIncomeAmount"
      names(44) = "FundRateOfReturnPct"
      names(45) = "AnnuityRatePct"
      names(46) = "DepreciableValueAmount"
      names(47) = "UsefulLifeInYears"
      names(48) = "SalvageValueAmount"
      ' The names match the property names exactly, because the sort finds descriptors by name; a
      ' misspelt entry would leave that property to fall into the trailing group.
      names(49) = "PlannedGivingProfessionalMasterCustomerId"
      names(50) = "PlannedGivingProfessionalSubCustomerId"
      names(51) = "PlannedGivingProfessionalName"
      names(52) = "StaffUserId"
      ' The String twins and the read-only related-object properties are not in this list, so if
      ' the filter returns them they follow the listed names.
      names(53) = "DonorDeathDate"
      names(54) = "ExecutorAddress"

      ' The interface type is first mapped to its API implementation type, and descriptors are
      ' then read from that type through the shared cache with the Bindable filter.
      props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGiving)), attrs)
      ' PropertyDescriptorCollection.Sort with a name array returns a new collection: named
      ' properties come first in array order, then any others in default alphabetical order. For
      ' example, a bindable PlanTypeCodeString would sort after ExecutorAddress among the unlisted
      ' names.
      Return props.Sort(names)
    End Function

  End Class

End Namespace
