' Holds one product row as a data-bound business object. Each column property reads and writes its
' value through the inherited Getter and Setter, keyed by a name string. Every code-valued
' property has a String twin: the getter reads a text form, and the setter looks the text up in
' the current code's List, then assigns through the typed property. The sub-product lists and
' product-type flags sit in Friend fields that live outside the row; code in the same assembly
' fills them, since this class only reads them. PropertyDescriptors gives binding consumers the
' properties in a fixed order. That order is keyed by the same name strings, so a rename must
' change the property, its Getter/Setter key and its PropertyOrder entry together.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FundRaisingInfo
Imports System.Runtime.Serialization

Namespace ProductInfo
   ''' <summary>
   ''' Order Product View
   ''' </summary>
   <Description("Order Product View"), Serializable()> Public Class ProductChooserView
      Inherits BusinessObject
      Implements IProductChooserView

      ''' <summary>
      ''' Child list kept outside the row store. Nothing in this class assigns it, so it stays
      ''' Nothing until other code in the assembly sets it through Friend access. It is also absent
      ''' from PropertyOrder.
      ''' </summary>
      Friend _SubProducts As IProductChooserViewList
      ''' <summary>
      ''' Same arrangement as _SubProducts: a plain field, never filled by this class, and Nothing
      ''' by default.
      ''' </summary>
      Friend _BadgeProducts As IProductChooserViewList

      ''' <summary>
      ''' These product-kind flags are plain fields, not row columns. Every constructor leaves them
      ''' False, and only Friend code in the assembly can change them, because the public properties
      ''' below are read-only.
      ''' </summary>
      Friend _IsCRTProduct As Boolean
      Friend _IsTRNProduct As Boolean
      Friend _IsFNDProduct As Boolean
      Friend _IsMTGProduct As Boolean
      ''' <summary>
      ''' Independent of the ParentProduct column. Nothing here derives this flag from that string,
      ''' so the two can disagree if the filling code sets only one.
      ''' </summary>
      Friend _IsParentProduct As Boolean
      Friend _IsXBTProduct As Boolean
      ''' <summary>
      ''' Not computed from PackageDiscountPct or PackageSelectionTypeCode. It holds whatever value
      ''' the filling code stored.
      ''' </summary>
      Friend _IsPackageProduct As Boolean
      Friend _IsSubscriptionProduct As Boolean
      Friend _IsINVProduct As Boolean
      Friend _IsMBRProduct As Boolean
      Friend _IsMISCProduct As Boolean
      Friend _IsADVProduct As Boolean
      Friend _IsDCDProduct As Boolean

#Region " Construction "

      Public Sub New()
         ' used when creating a new business object
         ' that is not added to a collection at time of 
         ' creation
         MyBase.New()
      End Sub

      ''' <summary>
      ''' Passing Nothing as the row gives the base a container but no loaded data, unlike the
      ''' row-taking overload below.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' used when creating a new object that is to be
         ' added to a collection
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         ' used when loading the object from the database
         MyBase.New(Container, Row)
      End Sub

      ''' <summary>
      ''' Builds the object from a schema alone, with no container and no row; all handling of the
      ''' schema happens in the base class.
      ''' </summary>
      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor that pairs with the Serializable attribute; restoring state is
      ''' left entirely to the base, and this class adds nothing for its own Friend fields.
      ''' </summary>
      Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
         MyBase.New(info, context)
      End Sub

#End Region

#Region " Data Access Methods "

      ''' <summary>
      ''' Override through which the base class learns which collection type holds this kind of
      ''' object; it returns only the Type and creates nothing.
      ''' </summary>
      Public Overrides ReadOnly Property ContainerType() As Type
         Get
            Return GetType(ProductChooserViewList)
         End Get
      End Property

#End Region

#Region " Properties "

      ''' <summary>
      ''' The key "ProductId" must match both the column name and PropertyOrder(0). If Getter yields
      ''' Nothing, CLng returns 0 instead of failing, while a DBNull value would make the conversion
      ''' throw.
      ''' </summary>
      Public Overridable Property ProductId() As Long Implements IProductChooserView.ProductId
         Get
            Return CLng(Getter("ProductId"))
         End Get
         Set(ByVal Value As Long)
            Setter("ProductId", Value)
         End Set
      End Property

      ''' <summary>
      ''' CStr passes Nothing through as Nothing, so callers may see Nothing rather than an empty
      ''' string for a missing value.
      ''' </summary>
      Public Overridable Property OrganizationId() As String Implements IProductChooserView.OrganizationId
         Get
            Return CStr(Getter("OrganizationId"))
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationId", Value)
         End Set
      End Property

      Public Overridable Property OrganizationUnitId() As String Implements IProductChooserView.OrganizationUnitId
         Get
            Return CStr(Getter("OrganizationUnitId"))
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored as a text key, not an object reference. Reading it loads no parent product.
      ''' </summary>
      Public Overridable Property ParentProduct() As String Implements IProductChooserView.ParentProduct
         Get
            Return CStr(Getter("ParentProduct"))
         End Get
         Set(ByVal Value As String)
            Setter("ParentProduct", Value)
         End Set
      End Property

      ''' <summary>
      ''' Plain text column. The setter stores whatever string it is given, and no format or
      ''' uniqueness check happens in this class.
      ''' </summary>
      Public Overridable Property ProductCode() As String Implements IProductChooserView.ProductCode
         Get
            Return CStr(Getter("ProductCode"))
         End Get
         Set(ByVal Value As String)
            Setter("ProductCode", Value)
         End Set
      End Property

      ''' <summary>
      ''' DirectCast performs no conversion: Nothing passes through, and a stored value of another
      ''' type raises InvalidCastException.
      ''' </summary>
      Public Overridable Property Subsystem() As ICode Implements IProductChooserView.Subsystem
         Get
            Return DirectCast(Getter("Subsystem"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("Subsystem", Value)
         End Set
      End Property
      ''' <summary>
      ''' Not Overridable, but its setter assigns through the Overridable Subsystem property, so a
      ''' derived override also intercepts text writes.
      ''' </summary>
      Public Property SubsystemString() As String Implements IProductChooserView.SubsystemString
         Get
            ' Uses the Getter overload with True for the same "Subsystem" key, so the text and the
            ' code object always come from one stored value.
            Return CStr(Getter("Subsystem", True))
         End Get
         Set(ByVal Value As String)
            ' Worked path: setting the text calls List on the current Subsystem, looks the text
            ' up, converts the hit with ToCodeObject, then assigns it via Subsystem, which ends in
            ' Setter("Subsystem"). The current Subsystem must not be Nothing, since List is an
            ' instance member called on it.
            Subsystem = Subsystem.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' ShortName and LongName are separate columns; nothing here fills one from the other.
      ''' </summary>
      Public Overridable Property ShortName() As String Implements IProductChooserView.ShortName
         Get
            Return CStr(Getter("ShortName"))
         End Get
         Set(ByVal Value As String)
            Setter("ShortName", Value)
         End Set
      End Property

      Public Overridable Property LongName() As String Implements IProductChooserView.LongName
         Get
            Return CStr(Getter("LongName"))
         End Get
         Set(ByVal Value As String)
            Setter("LongName", Value)
         End Set
      End Property

      ''' <summary>
      ''' CBool turns a Nothing result into False, so a missing value reads the same as an explicit
      ''' False.
      ''' </summary>
      Public Overridable Property MasterProductFlag() As Boolean Implements IProductChooserView.MasterProductFlag
         Get
            Return CBool(Getter("MasterProductFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("MasterProductFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Typed code for the product type; it is independent of the Is…Product fields, which this
      ''' class never derives from it.
      ''' </summary>
      Public Overridable Property ProductTypeCode() As ICode Implements IProductChooserView.ProductTypeCode
         Get
            Return DirectCast(Getter("ProductTypeCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("ProductTypeCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Same text pattern as SubsystemString. This twin is absent from PropertyOrder, so if it
      ''' passes the descriptor filter, it sorts after the 62 ordered names.
      ''' </summary>
      Public Property ProductTypeCodeString() As String Implements IProductChooserView.ProductTypeCodeString
         Get
            Return CStr(Getter("ProductTypeCode", True))
         End Get
         Set(ByVal Value As String)
            ProductTypeCode = ProductTypeCode.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' Code object for the pricing method; it has position 10 in the descriptor order.
      ''' </summary>
      Public Overridable Property PricingMethodCode() As ICode Implements IProductChooserView.PricingMethodCode
         Get
            Return DirectCast(Getter("PricingMethodCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("PricingMethodCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text writes depend on a non-Nothing current PricingMethodCode, because List is called on
      ''' it before the new value is set.
      ''' </summary>
      Public Property PricingMethodCodeString() As String Implements IProductChooserView.PricingMethodCodeString
         Get
            Return CStr(Getter("PricingMethodCode", True))
         End Get
         Set(ByVal Value As String)
            PricingMethodCode = PricingMethodCode.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' CDec turns Nothing into 0D. No range is enforced here, so the setter accepts negative or
      ''' large values as given.
      ''' </summary>
      Public Overridable Property PackageDiscountPct() As Decimal Implements IProductChooserView.PackageDiscountPct
         Get
            Return CDec(Getter("PackageDiscountPct"))
         End Get
         Set(ByVal Value As Decimal)
            Setter("PackageDiscountPct", Value)
         End Set
      End Property

      ''' <summary>
      ''' Class code; it has position 12 in PropertyOrder, between PackageDiscountPct and
      ''' ProductStatusCode.
      ''' </summary>
      Public Overridable Property ProductClassCode() As ICode Implements IProductChooserView.ProductClassCode
         Get
            Return DirectCast(Getter("ProductClassCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("ProductClassCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Same lookup-then-assign path as the other String twins; the typed ProductClassCode setter
      ''' performs the final write.
      ''' </summary>
      Public Property ProductClassCodeString() As String Implements IProductChooserView.ProductClassCodeString
         Get
            Return CStr(Getter("ProductClassCode", True))
         End Get
         Set(ByVal Value As String)
            ProductClassCode = ProductClassCode.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' Status code kept next to ProductStatusDate. Nothing here updates the date when the code
      ''' changes, so callers must set both.
      ''' </summary>
      Public Overridable Property ProductStatusCode() As ICode Implements IProductChooserView.ProductStatusCode
         Get
            Return DirectCast(Getter("ProductStatusCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("ProductStatusCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text form of the status code; a write requires a current code object to look the text up
      ''' in.
      ''' </summary>
      Public Property ProductStatusCodeString() As String Implements IProductChooserView.ProductStatusCodeString
         Get
            Return CStr(Getter("ProductStatusCode", True))
         End Get
         Set(ByVal Value As String)
            ProductStatusCode = ProductStatusCode.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' If Getter yields Nothing, CDate returns the default Date (1/1/0001), so a missing date
      ''' cannot be told apart from that value.
      ''' </summary>
      Public Overridable Property ProductStatusDate() As Date Implements IProductChooserView.ProductStatusDate
         Get
            Return CDate(Getter("ProductStatusDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("ProductStatusDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Unit code paired with QuantityPerUnit; neither property checks the other.
      ''' </summary>
      Public Overridable Property UnitOfMeasureCode() As ICode Implements IProductChooserView.UnitOfMeasureCode
         Get
            Return DirectCast(Getter("UnitOfMeasureCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("UnitOfMeasureCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text writes use UnitOfMeasureCode.List, so the current unit code must be set first.
      ''' </summary>
      Public Property UnitOfMeasureCodeString() As String Implements IProductChooserView.UnitOfMeasureCodeString
         Get
            Return CStr(Getter("UnitOfMeasureCode", True))
         End Get
         Set(ByVal Value As String)
            UnitOfMeasureCode = UnitOfMeasureCode.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' CInt narrows the stored value. A value beyond the Int32 range raises OverflowException,
      ''' and a fractional one rounds to even, so 2.5 becomes 2.
      ''' </summary>
      Public Overridable Property QuantityPerUnit() As Integer Implements IProductChooserView.QuantityPerUnit
         Get
            Return CInt(Getter("QuantityPerUnit"))
         End Get
         Set(ByVal Value As Integer)
            Setter("QuantityPerUnit", Value)
         End Set
      End Property

      ''' <summary>
      ''' Plain order-availability switch. It is separate from AvailableDate and ExpirationDate, and
      ''' nothing here combines them.
      ''' </summary>
      Public Overridable Property AvailableToOrdersFlag() As Boolean Implements IProductChooserView.AvailableToOrdersFlag
         Get
            Return CBool(Getter("AvailableToOrdersFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("AvailableToOrdersFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Nothing in this class checks that AvailableDate falls before ExpirationDate; each setter
      ''' stores its value alone.
      ''' </summary>
      Public Overridable Property AvailableDate() As Date Implements IProductChooserView.AvailableDate
         Get
            Return CDate(Getter("AvailableDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("AvailableDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Has the same default-date behavior as ProductStatusDate when the stored value is Nothing.
      ''' </summary>
      Public Overridable Property ExpirationDate() As Date Implements IProductChooserView.ExpirationDate
         Get
            Return CDate(Getter("ExpirationDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("ExpirationDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' RenewableFlag and ReturnableFlag are independent booleans with no shared rule.
      ''' </summary>
      Public Overridable Property RenewableFlag() As Boolean Implements IProductChooserView.RenewableFlag
         Get
            Return CBool(Getter("RenewableFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("RenewableFlag", Value)
         End Set
      End Property

      Public Overridable Property ReturnableFlag() As Boolean Implements IProductChooserView.ReturnableFlag
         Get
            Return CBool(Getter("ReturnableFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("ReturnableFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' The name is used as it stands, and the key string must match it exactly for Getter and
      ''' Setter to find the value.
      ''' </summary>
      Public Overridable Property StandingOrderBackissFlag() As Boolean Implements IProductChooserView.StandingOrderBackissFlag
         Get
            Return CBool(Getter("StandingOrderBackissFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("StandingOrderBackissFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Not updated by any sale logic in this class; it holds only what was loaded or set.
      ''' </summary>
      Public Overridable Property LastSoldDate() As Date Implements IProductChooserView.LastSoldDate
         Get
            Return CDate(Getter("LastSoldDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("LastSoldDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Running total. The setter replaces the value and does not add to it.
      ''' </summary>
      Public Overridable Property CumSoldQuantity() As Long Implements IProductChooserView.CumSoldQuantity
         Get
            Return CLng(Getter("CumSoldQuantity"))
         End Get
         Set(ByVal Value As Long)
            Setter("CumSoldQuantity", Value)
         End Set
      End Property

      ''' <summary>
      ''' Nothing here keeps YtdSoldQuantity at or below CumSoldQuantity; both store what they are
      ''' given.
      ''' </summary>
      Public Overridable Property YtdSoldQuantity() As Long Implements IProductChooserView.YtdSoldQuantity
         Get
            Return CLng(Getter("YtdSoldQuantity"))
         End Get
         Set(ByVal Value As Long)
            Setter("YtdSoldQuantity", Value)
         End Set
      End Property

      ''' <summary>
      ''' No lower bound is checked, so a negative quantity is stored unchanged.
      ''' </summary>
      Public Overridable Property AvailableQuantity() As Long Implements IProductChooserView.AvailableQuantity
         Get
            Return CLng(Getter("AvailableQuantity"))
         End Get
         Set(ByVal Value As Long)
            Setter("AvailableQuantity", Value)
         End Set
      End Property

      ''' <summary>
      ''' A numeric reference only; this class loads no description text for it.
      ''' </summary>
      Public Overridable Property DescriptionTextId() As Long Implements IProductChooserView.DescriptionTextId
         Get
            Return CLng(Getter("DescriptionTextId"))
         End Get
         Set(ByVal Value As Long)
            Setter("DescriptionTextId", Value)
         End Set
      End Property
      ''' <summary>
      ''' Fund-raising code; it is separate from AppealInfo, which returns a full appeal object
      ''' through its own key.
      ''' </summary>
      Public Overridable Property Appeal() As ICode Implements IProductChooserView.Appeal
         Get
            Return DirectCast(Getter("Appeal"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("Appeal", Value)
         End Set
      End Property
      ''' <summary>
      ''' Writing text requires a current Appeal code, because List is taken from it.
      ''' </summary>
      Public Property AppealString() As String Implements IProductChooserView.AppealString
         Get
            Return CStr(Getter("Appeal", True))
         End Get
         Set(ByVal Value As String)
            Appeal = Appeal.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' Campaign code; it has position 29 in the descriptor order, between Appeal and Fund.
      ''' </summary>
      Public Overridable Property Campaign() As ICode Implements IProductChooserView.Campaign
         Get
            Return DirectCast(Getter("Campaign"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("Campaign", Value)
         End Set
      End Property
      ''' <summary>
      ''' Same text pattern; the final write goes through the Overridable Campaign setter.
      ''' </summary>
      Public Property CampaignString() As String Implements IProductChooserView.CampaignString
         Get
            Return CStr(Getter("Campaign", True))
         End Get
         Set(ByVal Value As String)
            Campaign = Campaign.List(Value).ToCodeObject
         End Set
      End Property
      ''' <summary>
      ''' Fund code object; DirectCast fails on any stored value that is not an ICode.
      ''' </summary>
      Public Overridable Property Fund() As ICode Implements IProductChooserView.Fund
         Get
            Return DirectCast(Getter("Fund"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("Fund", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text writes look the value up in the current Fund code's List.
      ''' </summary>
      Public Property FundString() As String Implements IProductChooserView.FundString
         Get
            Return CStr(Getter("Fund", True))
         End Get
         Set(ByVal Value As String)
            Fund = Fund.List(Value).ToCodeObject
         End Set
      End Property

      ''' <summary>
      ''' The three Exclusive flags are independent booleans; nothing here ties them to the
      ''' Campaign, Fund or Appeal values they sit beside.
      ''' </summary>
      Public Overridable Property CampaignExclusiveFlag() As Boolean Implements IProductChooserView.CampaignExclusiveFlag
         Get
            Return CBool(Getter("CampaignExclusiveFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("CampaignExclusiveFlag", Value)
         End Set
      End Property

      Public Overridable Property FundExclusiveFlag() As Boolean Implements IProductChooserView.FundExclusiveFlag
         Get
            Return CBool(Getter("FundExclusiveFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("FundExclusiveFlag", Value)
         End Set
      End Property

      Public Overridable Property AppealExclusiveFlag() As Boolean Implements IProductChooserView.AppealExclusiveFlag
         Get
            Return CBool(Getter("AppealExclusiveFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("AppealExclusiveFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored as given; no validation logic in this class reads or sets it.
      ''' </summary>
      Public Overridable Property ValidFlag() As Boolean Implements IProductChooserView.ValidFlag
         Get
            Return CBool(Getter("ValidFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("ValidFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Read-only, so only the loaded row or the base class can supply it; it has position 35 in
      ''' PropertyOrder.
      ''' </summary>
      Public Overridable ReadOnly Property AddedBy() As String Implements IProductChooserView.AddedBy
         Get
            Return CStr(Getter("AddedBy"))
         End Get
      End Property

      ''' <summary>
      ''' Read-only audit date; if the stored value is Nothing it reads as 1/1/0001.
      ''' </summary>
      Public Overridable ReadOnly Property AddedOn() As Date Implements IProductChooserView.AddedOn
         Get
            Return CDate(Getter("AddedOn"))
         End Get
      End Property

      ''' <summary>
      ''' ChangedBy and ChangedOn have no setters here, so updates to them must come from outside
      ''' this class.
      ''' </summary>
      Public Overridable ReadOnly Property ChangedBy() As String Implements IProductChooserView.ChangedBy
         Get
            Return CStr(Getter("ChangedBy"))
         End Get
      End Property

      Public Overridable ReadOnly Property ChangedOn() As Date Implements IProductChooserView.ChangedOn
         Get
            Return CDate(Getter("ChangedOn"))
         End Get
      End Property

      ''' <summary>
      ''' Read-only concurrency value; CLng turns a missing value into 0.
      ''' </summary>
      Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductChooserView.ConcurrencyId
         Get
            Return CLng(Getter("ConcurrencyId"))
         End Get
      End Property

      ''' <summary>
      ''' CourseCode and ExamCode are plain strings with no link to any course or exam object in
      ''' this class.
      ''' </summary>
      Public Overridable Property CourseCode() As String Implements IProductChooserView.CourseCode
         Get
            Return CStr(Getter("CourseCode"))
         End Get
         Set(ByVal Value As String)
            Setter("CourseCode", Value)
         End Set
      End Property

      Public Overridable Property ExamCode() As String Implements IProductChooserView.ExamCode
         Get
            Return CStr(Getter("ExamCode"))
         End Get
         Set(ByVal Value As String)
            Setter("ExamCode", Value)
         End Set
      End Property

      ''' <summary>
      ''' Boolean column; a Nothing value reads as False.
      ''' </summary>
      Public Overridable Property CreateTransactionFlag() As Boolean Implements IProductChooserView.CreateTransactionFlag
         Get
            Return CBool(Getter("CreateTransactionFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("CreateTransactionFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored flag only; nothing here enforces membership when the product is ordered.
      ''' </summary>
      Public Overridable Property MembersOnlyFlag() As Boolean Implements IProductChooserView.MembersOnlyFlag
         Get
            Return CBool(Getter("MembersOnlyFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("MembersOnlyFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Plain stored switch; no pricing code in this class reads it.
      ''' </summary>
      Public Overridable Property DirectPriceUpdateFlag() As Boolean Implements IProductChooserView.DirectPriceUpdateFlag
         Get
            Return CBool(Getter("DirectPriceUpdateFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("DirectPriceUpdateFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Package selection code; it has no effect on _IsPackageProduct.
      ''' </summary>
      Public Overridable Property PackageSelectionTypeCode() As ICode Implements IProductChooserView.PackageSelectionTypeCode
         Get
            Return DirectCast(Getter("PackageSelectionTypeCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("PackageSelectionTypeCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text form of the selection code; a write requires a current PackageSelectionTypeCode to
      ''' supply the List.
      ''' </summary>
      Public Property PackageSelectionTypeCodeString() As String Implements IProductChooserView.PackageSelectionTypeCodeString
         Get
            Return CStr(Getter("PackageSelectionTypeCode", True))
         End Get
         Set(ByVal Value As String)
            PackageSelectionTypeCode = PackageSelectionTypeCode.List(Value).ToCodeObject
         End Set
      End Property

      ''' <summary>
      ''' Independent of EligibleForAgencyCommissionFlag; each has its own column.
      ''' </summary>
      Public Overridable Property EligibleForCommissionFlag() As Boolean Implements IProductChooserView.EligibleForCommissionFlag
         Get
            Return CBool(Getter("EligibleForCommissionFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("EligibleForCommissionFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Segment rule code, which sits with the two qualifier strings and SegmentControlFlag;
      ''' nothing here validates them together.
      ''' </summary>
      Public Overridable Property SegmentRuleCode() As ICode Implements IProductChooserView.SegmentRuleCode
         Get
            Return DirectCast(Getter("SegmentRuleCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("SegmentRuleCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Same lookup-then-assign path as the other code twins.
      ''' </summary>
      Public Property SegmentRuleCodeString() As String Implements IProductChooserView.SegmentRuleCodeString
         Get
            Return CStr(Getter("SegmentRuleCode", True))
         End Get
         Set(ByVal Value As String)
            SegmentRuleCode = SegmentRuleCode.List(Value).ToCodeObject
         End Set
      End Property

      ''' <summary>
      ''' Free text; no check here against SegmentRuleCode.
      ''' </summary>
      Public Overridable Property SegmentQualifier1() As String Implements IProductChooserView.SegmentQualifier1
         Get
            Return CStr(Getter("SegmentQualifier1"))
         End Get
         Set(ByVal Value As String)
            Setter("SegmentQualifier1", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored and read exactly like SegmentQualifier1, under its own key.
      ''' </summary>
      Public Overridable Property SegmentQualifier2() As String Implements IProductChooserView.SegmentQualifier2
         Get
            Return CStr(Getter("SegmentQualifier2"))
         End Get
         Set(ByVal Value As String)
            Setter("SegmentQualifier2", Value)
         End Set
      End Property

      ''' <summary>
      ''' Boolean column; a missing value reads as False.
      ''' </summary>
      Public Overridable Property SegmentControlFlag() As Boolean Implements IProductChooserView.SegmentControlFlag
         Get
            Return CBool(Getter("SegmentControlFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("SegmentControlFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Free text with no length check in this class.
      ''' </summary>
      Public Overridable Property SegmentDescription() As String Implements IProductChooserView.SegmentDescription
         Get
            Return CStr(Getter("SegmentDescription"))
         End Get
         Set(ByVal Value As String)
            Setter("SegmentDescription", Value)
         End Set
      End Property

      ''' <summary>
      ''' Currency lock code object; it has position 52 in PropertyOrder.
      ''' </summary>
      Public Overridable Property CurrencyLockCode() As ICode Implements IProductChooserView.CurrencyLockCode
         Get
            Return DirectCast(Getter("CurrencyLockCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("CurrencyLockCode", Value)
         End Set
      End Property
      ''' <summary>
      ''' Text writes depend on the current CurrencyLockCode being non-Nothing.
      ''' </summary>
      Public Property CurrencyLockCodeString() As String Implements IProductChooserView.CurrencyLockCodeString
         Get
            Return CStr(Getter("CurrencyLockCode", True))
         End Get
         Set(ByVal Value As String)
            CurrencyLockCode = CurrencyLockCode.List(Value).ToCodeObject
         End Set
      End Property

      ''' <summary>
      ''' Stored flag only; no price is computed in this class.
      ''' </summary>
      Public Overridable Property ZeroPriceFlag() As Boolean Implements IProductChooserView.ZeroPriceFlag
         Get
            Return CBool(Getter("ZeroPriceFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("ZeroPriceFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Plain text column with no lookup behind it.
      ''' </summary>
      Public Overridable Property ProductSubLine() As String Implements IProductChooserView.ProductSubLine
         Get
            Return CStr(Getter("ProductSubLine"))
         End Get
         Set(ByVal Value As String)
            Setter("ProductSubLine", Value)
         End Set
      End Property

      ''' <summary>
      ''' Agency commission flag; it has position 55 in the descriptor order.
      ''' </summary>
      Public Overridable Property EligibleForAgencyCommissionFlag() As Boolean Implements IProductChooserView.EligibleForAgencyCommissionFlag
         Get
            Return CBool(Getter("EligibleForAgencyCommissionFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("EligibleForAgencyCommissionFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored as plain text with no format check.
      ''' </summary>
      Public Overridable Property ProductManagerEmail() As String Implements IProductChooserView.ProductManagerEmail
         Get
            Return CStr(Getter("ProductManagerEmail"))
         End Get
         Set(ByVal Value As String)
            Setter("ProductManagerEmail", Value)
         End Set
      End Property

      ''' <summary>
      ''' Kept as a flag only; no sales representative is loaded here.
      ''' </summary>
      Public Overridable Property HasAssignedSalesRepFlag() As Boolean Implements IProductChooserView.HasAssignedSalesRepFlag
         Get
            Return CBool(Getter("HasAssignedSalesRepFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("HasAssignedSalesRepFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Independent of IsFNDProduct and the fund-raising codes; nothing here keeps them in step.
      ''' </summary>
      Public Overridable Property IsDonationFlag() As Boolean Implements IProductChooserView.IsDonationFlag
         Get
            Return CBool(Getter("IsDonationFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("IsDonationFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Boolean column; Nothing reads as False.
      ''' </summary>
      Public Overridable Property ExcludeFromDiscountFlag() As Boolean Implements IProductChooserView.ExcludeFromDiscountFlag
         Get
            Return CBool(Getter("ExcludeFromDiscountFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("ExcludeFromDiscountFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Stored switch with no price logic attached in this class.
      ''' </summary>
      Public Overridable Property OnePriceOnlyFlag() As Boolean Implements IProductChooserView.OnePriceOnlyFlag
         Get
            Return CBool(Getter("OnePriceOnlyFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("OnePriceOnlyFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' Last entry in PropertyOrder, at index 61, which sets the array's upper bound.
      ''' </summary>
      Public Overridable Property PrimarySearchGroup() As String Implements IProductChooserView.PrimarySearchGroup
         Get
            Return CStr(Getter("PrimarySearchGroup"))
         End Get
         Set(ByVal Value As String)
            Setter("PrimarySearchGroup", Value)
         End Set
      End Property


      ''' <summary>
      ''' Read-only child collection fetched through Getter by name. It has no setter and no
      ''' PropertyOrder entry, so if it appears among the descriptors, it follows the ordered names.
      ''' </summary>
      Public Overridable ReadOnly Property Components() As IProductComponents Implements IProductChooserView.Components
         Get
            Return DirectCast(Getter("Components"), IProductComponents)
         End Get
      End Property

      ''' <summary>
      ''' Same read-only pattern as Components; DirectCast fails if the stored value is not an
      ''' IProductRelations.
      ''' </summary>
      Public Overridable ReadOnly Property Relations() As IProductRelations Implements IProductChooserView.Relations
         Get
            Return DirectCast(Getter("Relations"), IProductRelations)
         End Get
      End Property

      ''' <summary>
      ''' Read-only quick-pick collection fetched by the "QuickPicks" key.
      ''' </summary>
      Public Overridable ReadOnly Property QuickPicks() As IProductQuickPicks Implements IProductChooserView.QuickPicks
         Get
            Return DirectCast(Getter("QuickPicks"), IProductQuickPicks)
         End Get
      End Property

      ''' <summary>
      ''' Full appeal object from the fund-raising namespace, stored under its own key. It is
      ''' separate from the Appeal code, and nothing here keeps the two in step.
      ''' </summary>
      Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IProductChooserView.AppealInfo
         Get
            Return DirectCast(Getter("AppealInfo"), IFundRaisingAppeal)
         End Get
      End Property
      ''' <summary>
      ''' Returns the field itself, so every call yields the same instance, or Nothing if no Friend
      ''' code assigned one.
      ''' </summary>
      Public Overridable ReadOnly Property SubProducts As IProductChooserViewList Implements IProductChooserView.SubProducts
         Get
            Return _SubProducts
         End Get
      End Property
      ''' <summary>
      ''' Same as SubProducts: a direct field read that bypasses the row store.
      ''' </summary>
      Public Overridable ReadOnly Property BadgeProducts As IProductChooserViewList Implements IProductChooserView.BadgeProducts
         Get
            Return _BadgeProducts
         End Get
      End Property

      ''' <summary>
      ''' This and the following Is…Product properties return their Friend fields unchanged, so each
      ''' reads False until assembly code sets it.
      ''' </summary>
      Public Overridable ReadOnly Property IsCRTProduct As Boolean Implements IProductChooserView.IsCRTProduct
         Get
            Return _IsCRTProduct
         End Get
      End Property

      Public Overridable ReadOnly Property IsTRNProduct As Boolean Implements IProductChooserView.IsTRNProduct
         Get
            Return _IsTRNProduct
         End Get
      End Property

      Public Overridable ReadOnly Property IsFNDProduct As Boolean Implements IProductChooserView.IsFNDProduct
         Get
            Return _IsFNDProduct
         End Get
      End Property

      Public Overridable ReadOnly Property IsMTGProduct As Boolean Implements IProductChooserView.IsMTGProduct
         Get
            Return _IsMTGProduct
         End Get
      End Property
      ''' <summary>
      ''' Reports only the stored flag; it neither inspects ParentProduct nor SubProducts.
      ''' </summary>
      Public Overridable ReadOnly Property IsParentProduct As Boolean Implements IProductChooserView.IsParentProduct
         Get
            Return _IsParentProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsXBTProduct As Boolean Implements IProductChooserView.IsXBTProduct
         Get
            Return _IsXBTProduct
         End Get
      End Property

      ''' <summary>
      ''' Returns _IsPackageProduct unchanged, whatever package columns hold.
      ''' </summary>
      Public Overridable ReadOnly Property IsPackageProduct As Boolean Implements IProductChooserView.IsPackageProduct
         Get
            Return _IsPackageProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsSubscriptionProduct As Boolean Implements IProductChooserView.IsSubscriptionProduct
         Get
            Return _IsSubscriptionProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsINVProduct As Boolean Implements IProductChooserView.IsINVProduct
         Get
            Return _IsINVProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsMBRProduct As Boolean Implements IProductChooserView.IsMBRProduct
         Get
            Return _IsMBRProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsMISCProduct As Boolean Implements IProductChooserView.IsMISCProduct
         Get
            Return _IsMISCProduct
         End Get
      End Property
      Public Overridable ReadOnly Property IsADVProduct As Boolean Implements IProductChooserView.IsADVProduct
         Get
            Return _IsADVProduct
         End Get
      End Property

      ''' <summary>
      ''' Last of the read-only flags; like the others, it is absent from PropertyOrder.
      ''' </summary>
      Public Overridable ReadOnly Property IsDCDProduct As Boolean Implements IProductChooserView.IsDCDProduct
         Get
            Return _IsDCDProduct
         End Get
      End Property

#End Region

#Region " PropertyDescriptors "

      ''' <summary>
      ''' Shared and Shadows, so it hides the base member of the same name. A call made through the
      ''' base type still runs the base version, because shared members are not chosen by the
      ''' runtime type.
      ''' </summary>
      Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
         ' An upper bound of 61 gives 62 slots, indices 0 to 61. Adding a property means raising
         ' the bound and adding an index; an unfilled slot would leave a Nothing entry in the sort
         ' list.
         Dim PropertyOrder(61) As String
         ' Entries follow the declaration order of the column properties. The String twins, child
         ' collections and Is…Product flags are left out.
         PropertyOrder(0) = "ProductId"
         PropertyOrder(1) = "OrganizationId"
         PropertyOrder(2) = "OrganizationUnitId"
         PropertyOrder(3) = "ParentProduct"
         PropertyOrder(4) = "ProductCode"
         PropertyOrder(5) = "Subsystem"
         PropertyOrder(6) = "ShortName"
         PropertyOrder(7) = "LongName"
         PropertyOrder(8) = "MasterProductFlag"
         PropertyOrder(9) = "ProductTypeCode"
         PropertyOrder(10) = "PricingMethodCode"
         PropertyOrder(11) = "PackageDiscountPct"
         PropertyOrder(12) = "ProductClassCode"
         PropertyOrder(13) = "ProductStatusCode"
         PropertyOrder(14) = "ProductStatusDate"
         PropertyOrder(15) = "UnitOfMeasureCode"
         PropertyOrder(16) = "QuantityPerUnit"
         PropertyOrder(17) = "AvailableToOrdersFlag"
         PropertyOrder(18) = "AvailableDate"
         PropertyOrder(19) = "ExpirationDate"
         PropertyOrder(20) = "RenewableFlag"
         PropertyOrder(21) = "ReturnableFlag"
         PropertyOrder(22) = "StandingOrderBackissFlag"
         PropertyOrder(23) = "LastSoldDate"
         PropertyOrder(24) = "CumSoldQuantity"
         PropertyOrder(25) = "YtdSoldQuantity"
         PropertyOrder(26) = "AvailableQuantity"
         PropertyOrder(27) = "DescriptionTextId"
         PropertyOrder(28) = "Appeal"
         PropertyOrder(29) = "Campaign"
         PropertyOrder(30) = "Fund"
         PropertyOrder(31) = "CampaignExclusiveFlag"
         PropertyOrder(32) = "FundExclusiveFlag"
         PropertyOrder(33) = "AppealExclusiveFlag"
         PropertyOrder(34) = "ValidFlag"
         ' The read-only audit fields fill positions 35 to 39, right after ValidFlag.
         PropertyOrder(35) = "AddedBy"
         PropertyOrder(36) = "AddedOn"
         PropertyOrder(37) = "ChangedBy"
         PropertyOrder(38) = "ChangedOn"
         PropertyOrder(39) = "ConcurrencyId"
         PropertyOrder(40) = "CourseCode"
         PropertyOrder(41) = "ExamCode"
         PropertyOrder(42) = "CreateTransactionFlag"
         PropertyOrder(43) = "MembersOnlyFlag"
         PropertyOrder(44) = "DirectPriceUpdateFlag"
         PropertyOrder(45) = "PackageSelectionTypeCode"
         PropertyOrder(46) = "EligibleForCommissionFlag"
         PropertyOrder(47) = "SegmentRuleCode"
         PropertyOrder(48) = "SegmentQualifier1"
         PropertyOrder(49) = "SegmentQualifier2"
         PropertyOrder(50) = "SegmentControlFlag"
         PropertyOrder(51) = "SegmentDescription"
         PropertyOrder(52) = "CurrencyLockCode"
         PropertyOrder(53) = "ZeroPriceFlag"
         PropertyOrder(54) = "ProductSubLine"
         PropertyOrder(55) = "EligibleForAgencyCommissionFlag"
         PropertyOrder(56) = "ProductManagerEmail"
         PropertyOrder(57) = "HasAssignedSalesRepFlag"
         PropertyOrder(58) = "IsDonationFlag"
         PropertyOrder(59) = "ExcludeFromDiscountFlag"
         PropertyOrder(60) = "OnePriceOnlyFlag"
         PropertyOrder(61) = "PrimarySearchGroup"
         ' A one-element attribute array; only BindableAttribute(True) is passed as the filter.
         Dim attrs(0) As System.Attribute
         attrs(0) = New BindableAttribute(True)
         ' The type is resolved from the interface rather than from GetType(ProductChooserView),
         ' so the descriptors describe whatever type App maps IProductChooserView to.
         Dim Result As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductChooserView)), attrs)
         ' Sort with a name array returns a new collection: names in the array come first in array
         ' order, and any remaining descriptors follow alphabetically. For example, ProductId is
         ' first and PrimarySearchGroup is 62nd.
         Return Result.Sort(PropertyOrder)
      End Function
#End Region

   End Class

End Namespace
