' Holds one product cancellation fee (a fixed amount and a percentage, an effective date range, a
' rate code, a currency, a rate structure and an optional schedule) as a business object that
' lives in a ProductCancelFees collection. Every data property reads and writes through the
' inherited Getter and Setter keyed by a field-name string, so those strings are the link to the
' stored values and must stay spelled as they are. The two code-valued properties, rate code and
' currency, each have a String companion that turns text into a code object through the current
' code's List. The four validity flags are plain fields set from elsewhere in the assembly rather
' than computed here. PropertyDescriptors gives data-binding callers the bindable properties with
' the stored fields first in a fixed order.
Option Strict On
Option Explicit On
Imports System.Xml.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports Code = CALNENIX.API.Core

Namespace ProductInfo
<System.Serializable(), System.ComponentModel.Description("Product Cancel Fee")> _
Public Class ProductCancelFee
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.ProductInfo.IProductCancelFee
#Region " Constructors, NewObject, ComparisonKey, ToString, etc. ... "
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Builds an object owned by a collection but with no backing row, passing Nothing where the next
  ''' overload passes a DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub
  ''' <summary>
  ''' This signature is the one the runtime calls when deserializing a type that implements
  ''' ISerializable, and it hands both arguments to the base class unchanged.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  ''' <summary>
  ''' Names the collection type that holds these objects, so base-class code asking for the
  ''' container type gets ProductCancelFees.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(ProductCancelFees)
    End Get
  End Property
#End Region
#Region " Public Properties "
#Region " Properties Defined by Database Stored Procedures "
  Public Overridable Property ProductId() As Long Implements CALNENIX.API.ProductInfo.IProductCancelFee.ProductId
    Get
      ' If Getter returns Nothing, CType turns it into 0 for this Long, and the Date, Decimal and
      ' Boolean getters below likewise yield their type's default.
      Return CType(Getter("ProductId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("ProductId", Value)
    End Set
  End Property
  Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductCancelFee.RateCode
    Get
      Return CType(Getter("RateCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("RateCode", Value)
    End Set
  End Property
  Public Property RateCodeString() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.RateCodeString
    Get
      ' Reads the same RateCode field as the property above, but through the Getter overload with
      ' True, and returns that result as a String.
      Return CType(Getter("RateCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The lookup runs through the current RateCode's List, so RateCode must already hold a code
      ' object; if it is Nothing, this line throws before any value is stored.
      Me.RateCode = Me.RateCode.List(Value).ToCodeObject()
    End Set
  End Property
  Public Overridable Property EffectiveBeginDate() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFee.EffectiveBeginDate
    Get
      Return CType(Getter("EffectiveBeginDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Setter("EffectiveBeginDate", Value)
    End Set
  End Property
  Public Overridable Property EffectiveEndDate() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFee.EffectiveEndDate
    Get
      Return CType(Getter("EffectiveEndDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Setter("EffectiveEndDate", Value)
    End Set
  End Property
  Public Overridable Property CancelAmount() As Decimal Implements CALNENIX.API.ProductInfo.IProductCancelFee.CancelAmount
    Get
      Return CType(Getter("CancelAmount"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("CancelAmount", Value)
    End Set
  End Property
  Public Overridable Property CancelPct() As Decimal Implements CALNENIX.API.ProductInfo.IProductCancelFee.CancelPct
    Get
      Return CType(Getter("CancelPct"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("CancelPct", Value)
    End Set
  End Property
  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so their values
  ''' can change only through the base class or the data row, not through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property
  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFee.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCancelFee.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductCancelFee.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property
  Public Overridable Property RateStructure() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.RateStructure
    Get
      Return CType(Getter("RateStructure"), String)
    End Get
    Set(ByVal Value As String)
      Setter("RateStructure", Value)
    End Set
  End Property
#End Region
#Region " Properties not Defined by Database Stored Procedures "
  ''' <summary>
  ''' Friend so other code in the assembly can set it; until that happens the flag is False, the
  ''' Boolean default, and IsBeginDateValid reports False.
  ''' </summary>
  Friend _IsBeginDateValid As Boolean
  Public Overridable ReadOnly Property IsBeginDateValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFee.IsBeginDateValid
    Get
      Return _IsBeginDateValid
    End Get
  End Property
  Friend _IsRateStructureValid As Boolean
  Public Overridable ReadOnly Property IsRateStructureValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFee.IsRateStructureValid
    Get
      Return _IsRateStructureValid
    End Get
  End Property
  Friend _IsRateCodeValid As Boolean
  Public Overridable ReadOnly Property IsRateCodeValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFee.IsRateCodeValid
    Get
      Return _IsRateCodeValid
    End Get
  End Property
  Friend _IsCurrencyValid As Boolean
  Public Overridable ReadOnly Property IsCurrencyValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFee.IsCurrencyValid
    Get
      Return _IsCurrencyValid
    End Get
  End Property
  ''' <summary>
  ''' ProductRateCode, PricingList and Product are read-only objects fetched by name through Getter
  ''' and are not in the ordered list that PropertyDescriptors uses.
  ''' </summary>
  Public Overridable ReadOnly Property ProductRateCode() As CALNENIX.API.ProductInfo.IProductRateCode Implements CALNENIX.API.ProductInfo.IProductCancelFee.ProductRateCode
    Get
      Return CType(Getter("ProductRateCode"), CALNENIX.API.ProductInfo.IProductRateCode)
    End Get
  End Property
  Public Overridable ReadOnly Property PricingList() As CALNENIX.API.ProductInfo.IProductPricingList Implements CALNENIX.API.ProductInfo.IProductCancelFee.PricingList
    Get
      Return CType(Getter("PricingList"), CALNENIX.API.ProductInfo.IProductPricingList)
    End Get
  End Property
  Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductCancelFee.Product
    Get
      Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
    End Get
  End Property
#End Region
#Region " Code-related Properties "
  Public Overridable Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductCancelFee.CurrencyCode
    Get
      Return CType(Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("CurrencyCode", Value)
    End Set
  End Property
  Public Property CurrencyCodeString() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.CurrencyCodeString
    Get
      Return CType(Getter("CurrencyCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same rule as RateCodeString: CurrencyCode must already hold a code object, because its
      ' List converts the text into the new code that is then stored through the CurrencyCode
      ' setter.
      Me.CurrencyCode = Me.CurrencyCode.List(Value).ToCodeObject()
    End Set
  End Property
#End Region
#Region "UseScheduleIDFlag and ScheduleID"
  ''' <summary>
  ''' UseScheduleIDFlag and ScheduleId are stored side by side, and this class enforces no rule
  ''' between them; ScheduleInfo below is read by name and cannot be set here.
  ''' </summary>
  Public Overridable Property UseScheduleIDFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductCancelFee.UseScheduleIDFlag
    Get
      Return CType(Getter("UseScheduleIDFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("UseScheduleIDFlag", Value)
    End Set
  End Property
  Public Overridable Property ScheduleId() As String Implements CALNENIX.API.ProductInfo.IProductCancelFee.ScheduleId
    Get
      Return CType(Getter("ScheduleId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ScheduleId", Value)
    End Set
  End Property
  Public Overridable ReadOnly Property ScheduleInfo() As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule Implements CALNENIX.API.ProductInfo.IProductCancelFee.ScheduleInfo
    Get
      Return CType(Getter("ScheduleInfo"), CALNENIX.API.ProductInfo.IProductCancelFeeSchedule)
    End Get
  End Property
#End Region
#End Region
#Region " Public Methods "
  ''' <summary>
  ''' Shared, so binding code can ask for the columns without creating an instance.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim props() As System.Attribute
    Dim result As System.ComponentModel.PropertyDescriptorCollection

    ' In VB the bound 14 gives 15 slots, indexes 0 to 14, one for each name assigned below; adding
    ' a stored field means raising this bound and assigning the new index.
    Dim propertyList(14) As String
    ' One slot is enough for the single Bindable(True) filter passed to GetProperties.
    ReDim props(0)

    propertyList(0) = "ProductId"
    propertyList(1) = "RateCode"
    propertyList(2) = "EffectiveBeginDate"
    propertyList(3) = "EffectiveEndDate"
    propertyList(4) = "CancelAmount"
    propertyList(5) = "CancelPct"
    propertyList(6) = "AddedBy"
    propertyList(7) = "AddedOn"
    propertyList(8) = "ChangedBy"
    propertyList(9) = "ChangedOn"
    propertyList(10) = "ConcurrencyId"
    propertyList(11) = "RateStructure"
    propertyList(12) = "CurrencyCode"
    propertyList(13) = "UseScheduleIDFlag"
    propertyList(14) = "ScheduleId"

    props(0) = New System.ComponentModel.BindableAttribute(True)

    ' Looks up the class registered for the interface and asks TypeCache for its properties,
    ' passing the one-attribute filter.
    result = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductCancelFee)), props)
    ' PropertyDescriptorCollection.Sort with a name array puts those names first in array order,
    ' so ProductId comes first and ScheduleId fifteenth, and sorts any other returned properties
    ' alphabetically after them.
    Return result.Sort(propertyList)
  End Function
#End Region
End Class
End Namespace
