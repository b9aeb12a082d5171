' Exposes one fund raising auction item default record as a business object whose properties each
' read or write a named field through the base class's Getter and Setter, converting the stored
' value with CLng, CStr, CDec, CBool or CDate. Each code-valued field has two faces: an ICode
' property and a string property whose setter looks the text up in the current code's list and
' assigns the resulting code back through the ICode property. The audit fields and ConcurrencyId
' have getters only. PropertyDescriptors gives data binding a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Security.Permissions

Namespace FundRaisingInfo
''' <summary>
''' Pairs with the SerializationInfo constructor below, which hands the stored state straight to the
''' base class.
''' </summary>
<Serializable()> _
<Description("Fund Raising Auction Item Default")>
Public Class FundRaisingAuctionItemDefault
  Inherits BusinessObject
  Implements IFundRaisingAuctionItemDefault


#Region " FIELDS "

  ''' <summary>
  ''' Friend so other code in the assembly can set it; within this class it is only read, by
  ''' MapCategoryCodeList.
  ''' </summary>
  Friend _MapCategoryCodeList As ICodeList
  ''' <summary>
  ''' Same arrangement as _MapCategoryCodeList, returned by MapTypeCodeList.
  ''' </summary>
  Friend _MapTypeCodeList As ICodeList
#End Region

#Region " CONSTRUCTORS "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Same as the container-and-row constructor with a Nothing row.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection,
                     ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " PROPERTY ACCESSORS "

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Names the collection type that holds these objects, for the base class to use.
      Return GetType(FundRaisingAuctionItemDefaults)
    End Get
  End Property

  Public Overridable Property FundRaisingAuctionItemDefaultId() As Long Implements IFundRaisingAuctionItemDefault.FundRaisingAuctionItemDefaultId
    Get
      ' CLng converts whatever Getter returns, so a stored value that cannot be converted to a
      ' number makes this getter throw rather than return a default.
      Return CLng(Getter("FundRaisingAuctionItemDefaultId"))
    End Get
    Set(ByVal Value As Long)
      Setter("FundRaisingAuctionItemDefaultId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationId() As String Implements IFundRaisingAuctionItemDefault.OrganizationId
    Get
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingAuctionItemDefault.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingAuctionItemDefault.FundRaisingEventDetailId
    Get
      Return CLng(Getter("FundRaisingEventDetailId"))
    End Get
    Set(ByVal Value As Long)
      Setter("FundRaisingEventDetailId", Value)
    End Set
  End Property

  Public Overridable Property MapCategoryCode() As ICode Implements IFundRaisingAuctionItemDefault.MapCategoryCode
    Get
      Return CType(Getter("MapCategoryCode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("MapCategoryCode", Value)
    End Set
  End Property

  Public Property MapCategoryCodeString() As String Implements IFundRaisingAuctionItemDefault.MapCategoryCodeString
    Get
      ' Reads the same field as MapCategoryCode but through the two-argument Getter overload, then
      ' casts the result with CStr.
      Return CStr(Me.Getter("MapCategoryCode", True))
    End Get
    Set(ByVal Value As String)
      ' Requires MapCategoryCode to be set already, because the lookup list is reached through the
      ' current code's List; the text is looked up there, turned into a code object, and stored
      ' through the ICode property so Setter still runs.
      Me.MapCategoryCode = Me.MapCategoryCode.List.Item(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property MapCategorySubcode() As ICode Implements IFundRaisingAuctionItemDefault.MapCategorySubcode
    Get
      Return CType(Getter("MapCategorySubcode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("MapCategorySubcode", Value)
    End Set
  End Property

  Public Property MapCategorySubcodeString() As String Implements IFundRaisingAuctionItemDefault.MapCategorySubcodeString
    Get
      ' Same two-argument read as MapCategoryCodeString, on the subcode field.
      Return CStr(Me.Getter("MapCategorySubcode", True))
    End Get
    Set(ByVal Value As String)
      ' Like MapCategoryCodeString, this needs an existing subcode to reach the list the new value
      ' is looked up in.
      Me.MapCategorySubcode = Me.MapCategorySubcode.List.Item(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property MinBidPercent() As Decimal Implements IFundRaisingAuctionItemDefault.MinBidPercent
    Get
      Return CDec(Getter("MinBidPercent"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("MinBidPercent", Value)
    End Set
  End Property

  Public Overridable Property GuaranteedBidPercent() As Decimal Implements IFundRaisingAuctionItemDefault.GuaranteedBidPercent
    Get
      Return CDec(Getter("GuaranteedBidPercent"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("GuaranteedBidPercent", Value)
    End Set
  End Property

  Public Overridable Property BidLines() As Integer Implements IFundRaisingAuctionItemDefault.BidLines
    Get
      Return CInt(Getter("BidLines"))
    End Get
    Set(ByVal Value As Integer)
      Setter("BidLines", Value)
    End Set
  End Property

  Public Overridable Property TaxableFlag() As Boolean Implements IFundRaisingAuctionItemDefault.TaxableFlag
    Get
      Return CBool(Getter("TaxableFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("TaxableFlag", Value)
    End Set
  End Property

  Public Overridable Property SpecialTaxableFlag() As Boolean Implements IFundRaisingAuctionItemDefault.SpecialTaxableFlag
    Get
      Return CBool(Getter("SpecialTaxableFlag"))
    End Get
    Set(ByVal Value As Boolean)
      Setter("SpecialTaxableFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters, so callers cannot
  ''' change them through this class; only the base class's stored fields hold them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingAuctionItemDefault.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingAuctionItemDefault.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingAuctionItemDefault.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingAuctionItemDefault.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingAuctionItemDefault.ConcurrencyId
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  Public Overridable ReadOnly Property MapCategoryCodeList() As ICodeList
    Get
      Return _MapCategoryCodeList
    End Get
  End Property

  Public Overridable Property MapTypeCode() As ICode Implements IFundRaisingAuctionItemDefault.MapTypeCode
    Get
      Return CType(Getter("MapTypeCode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("MapTypeCode", Value)
    End Set
  End Property

  Public Property MapTypeCodeString() As String Implements IFundRaisingAuctionItemDefault.MapTypeCodeString
    Get
      Return CStr(Me.Getter("MapTypeCode", True))
    End Get
    Set(ByVal Value As String)
      ' Needs a current MapTypeCode, whose List is used to resolve the text into a code object.
      Me.MapTypeCode = Me.MapTypeCode.List.Item(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property MapTypeCodeList() As ICodeList
    Get
      Return _MapTypeCodeList
    End Get
  End Property

#End Region

#Region " PROPERTY DESCRIPTORS "

  ''' <summary>
  ''' Takes the API type that implements IFundRaisingAuctionItemDefault, keeps only its properties
  ''' marked Bindable(True), and sorts them. PropertyDescriptorCollection.Sort with a name array
  ''' puts the named properties first in exactly that order and any other bindable ones after them
  ''' alphabetically. MapTypeCode therefore lands after ConcurrencyId in bound views, and the string
  ''' and list properties, which are not named, come after all of these if they are bindable.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingAuctionItemDefault)), (New Attribute() {New BindableAttribute(True)})).Sort(New String() {"FundRaisingAuctionItemDefaultId", "OrganizationId", "OrganizationUnitId", "FundRaisingEventDetailId", "MapCategoryCode", "MapCategorySubcode", "MinBidPercent", "GuaranteedBidPercent", "BidLines", "TaxableFlag", "SpecialTaxableFlag", _
                                  "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "MapTypeCode"})
  End Function

#End Region

End Class
End Namespace
