' Exposes one fund-raising auction item default record as a business object whose typed properties
' read and write named fields through the inherited Getter and Setter. The two code fields,
' category and type, each have a string companion. That companion reads the field's string form
' and, when written, looks the text up in the current code's list. The audit fields and the
' concurrency id can only be read here. The shared PropertyDescriptors function gathers the
' bindable descriptors for the interface's API type and puts them in the same order as the sixteen
' stored field names.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

  '''+++<summary>
  '''Fund Raising Default Auction Item Default business object.
  '''</summary>
  <Serializable(), Description("Fund Raising Default Auction Item Default")>
  Public Class FundRaisingDefaultAuctionItemDefaultView
    Inherits BusinessObject
    Implements IFundRaisingDefaultAuctionItemDefaultView

#Region " Declarations and Code "

    '''+++<exclude/>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names the list class as the collection type for this object, so the base class knows
        ' which container holds items of this kind.
        Return GetType(FundRaisingDefaultAuctionItemDefaultViewList)
      End Get
    End Property

    ''' <summary>
    ''' The parameterless constructor does nothing of its own, and every field is left to the base
    ''' class defaults.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object starts inside its container with no backing
      ' DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Binds the object to an existing DataRow, and the property getters then read from that row
      ' through the base class.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object from a schema alone, with no container or row.
      MyBase.New(Schema)
    End Sub

    'Required for Serializable classes
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Serialization restores the state through the base class, and this class adds no fields of
      ' its own to save.
      MyBase.New(info, context)
    End Sub

    '''+++<exclude/>
    Public Overridable Property FundRaisingAuctionItemDefaultId() As Long Implements IFundRaisingDefaultAuctionItemDefaultView.FundRaisingAuctionItemDefaultId
      Get
        ' Every typed getter follows this pattern: fetch by field name, then CType to the declared
        ' type. Under Option Strict, the stored value must convert to that type, and Nothing
        ' becomes the type's default, such as 0 for Long.
        Return CType(Getter("FundRaisingAuctionItemDefaultId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingAuctionItemDefaultId", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property OrganizationId() As String Implements IFundRaisingDefaultAuctionItemDefaultView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingDefaultAuctionItemDefaultView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingDefaultAuctionItemDefaultView.FundRaisingEventDetailId
      Get
        Return CType(Getter("FundRaisingEventDetailId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingEventDetailId", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property MapCategoryCode() As ICode Implements IFundRaisingDefaultAuctionItemDefaultView.MapCategoryCode
      Get
        Return CType(Getter("MapCategoryCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("MapCategoryCode", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Property MapCategoryCodeString() As String Implements IFundRaisingDefaultAuctionItemDefaultView.MapCategoryCodeString
      Get
        ' Passes True as the second argument and casts the result to String, so this property
        ' returns the base class's string form of the category code rather than the ICode object.
        Return CType(Getter("MapCategoryCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Reaches the code list through the current MapCategoryCode value, so that property must
        ' already hold a code object. The list item keyed by the text is turned into a code object
        ' and stored through the typed property.
        MapCategoryCode = MapCategoryCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property MinBidPercent() As Decimal Implements IFundRaisingDefaultAuctionItemDefaultView.MinBidPercent
      Get
        Return CType(Getter("MinBidPercent"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("MinBidPercent", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property GtdBidPercent() As Decimal Implements IFundRaisingDefaultAuctionItemDefaultView.GtdBidPercent
      Get
        Return CType(Getter("GtdBidPercent"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("GtdBidPercent", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property BidLines() As Integer Implements IFundRaisingDefaultAuctionItemDefaultView.BidLines
      Get
        Return CType(Getter("BidLines"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("BidLines", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property TaxableFlag() As Boolean Implements IFundRaisingDefaultAuctionItemDefaultView.TaxableFlag
      Get
        Return CType(Getter("TaxableFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("TaxableFlag", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property SpecialTaxableFlag() As Boolean Implements IFundRaisingDefaultAuctionItemDefaultView.SpecialTaxableFlag
      Get
        Return CType(Getter("SpecialTaxableFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("SpecialTaxableFlag", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable Property MapTypeCode() As ICode Implements IFundRaisingDefaultAuctionItemDefaultView.MapTypeCode
      Get
        Return CType(Getter("MapTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("MapTypeCode", Value)
      End Set
    End Property

    '''+++<exclude/>
    Public Property MapTypeCodeString() As String Implements IFundRaisingDefaultAuctionItemDefaultView.MapTypeCodeString
      Get
        ' Same string read as the category code, applied to the type code field.
        Return CType(Getter("MapTypeCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Like the category setter, this needs a current MapTypeCode to reach its list.
        MapTypeCode = MapTypeCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    '''+++<exclude/>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingDefaultAuctionItemDefaultView.AddedBy
      Get
        ' The audit fields (added by and on, changed by and on) have getters only, so callers
        ' cannot write them through this class.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    '''+++<exclude/>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingDefaultAuctionItemDefaultView.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    '''+++<exclude/>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingDefaultAuctionItemDefaultView.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    '''+++<exclude/>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingDefaultAuctionItemDefaultView.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    '''+++<exclude/>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingDefaultAuctionItemDefaultView.ConcurrencyId
      Get
        ' The concurrency id is also read-only here, and it is still listed among the bindable
        ' properties below.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    '''+++<exclude/>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' The bound 15 gives sixteen slots, one for each stored field. The two String companion
      ' properties are left out, so they get no set place in the order.
      Dim PropertyNames(15) As String
      PropertyNames(0) = "FundRaisingAuctionItemDefaultId"
      PropertyNames(1) = "OrganizationId"
      PropertyNames(2) = "OrganizationUnitId"
      PropertyNames(3) = "FundRaisingEventDetailId"
      PropertyNames(4) = "MapCategoryCode"
      PropertyNames(5) = "MinBidPercent"
      PropertyNames(6) = "GtdBidPercent"
      PropertyNames(7) = "BidLines"
      PropertyNames(8) = "TaxableFlag"
      PropertyNames(9) = "SpecialTaxableFlag"
      PropertyNames(10) = "MapTypeCode"
      PropertyNames(11) = "AddedBy"
      PropertyNames(12) = "AddedOn"
      PropertyNames(13) = "ChangedBy"
      PropertyNames(14) = "ChangedOn"
      PropertyNames(15) = "ConcurrencyId"
      Dim Attributes(0) As Attribute
      ' A single BindableAttribute(True) is handed to the type cache lookup along with the
      ' resolved API type.
      Attributes(0) = New BindableAttribute(True)

      ' Resolves the concrete API type for the interface before asking the cache for its
      ' properties.
      Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IFundRaisingDefaultAuctionItemDefaultView)), Attributes)
      ' PropertyDescriptorCollection.Sort puts the named properties first in array order, from
      ' FundRaisingAuctionItemDefaultId through ConcurrencyId. Any other descriptors follow in
      ' alphabetical order.
      Return Props.Sort(PropertyNames)
    End Function

#End Region

  End Class

End Namespace
