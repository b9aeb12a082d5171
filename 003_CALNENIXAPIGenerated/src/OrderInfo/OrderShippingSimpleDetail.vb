' Wraps one order shipping detail record as a bindable business object whose fields are read and
' written through the base class's Getter and Setter by column name, so the properties keep no
' state of their own apart from the sorted key. Code-typed fields come in pairs: an ICode
' property, plus a String twin that reads the same column with Getter's second argument set to
' True and writes by looking the text up in the current code's list. Audit and concurrency fields
' are read-only here. The shared PropertyDescriptors function gives binding consumers this type's
' bindable properties in a fixed column order.
Option Compare Binary
Option Explicit On
Option Strict On
Option Infer On
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo


Namespace OrderInfo


<Description("Order Shipping Simple Detail")>
<Serializable()> _
Public Class OrderShippingSimpleDetail
   Inherits BusinessObject
   Implements IOrderShippingSimpleDetail


#Region " Constructors "
  ''' <summary>
  ''' Each constructor only forwards to the matching base constructor, giving an empty object, one
  ''' attached to a collection, one filled from a DataRow, or one built from a schema.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Lets the Serializable class be rebuilt by a formatter from SerializationInfo during
  ''' deserialization.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Functions "

  ''' <summary>
  ''' Reports OrderShippingSimpleDetails as the collection type paired with this record.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(OrderShippingSimpleDetails)
    End Get
  End Property

#End Region
#Region " Properties "

  Public Overridable Property OrganizationId() As String Implements IOrderShippingSimpleDetail.OrganizationId
    Get
      ' If Getter returns Nothing, CStr passes it through, so an unset id reads as Nothing rather
      ' than an empty string.
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId() As String Implements IOrderShippingSimpleDetail.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property ShipViaCode() As CALNENIX.API.Core.ICode Implements IOrderShippingSimpleDetail.ShipViaCode
    Get
      Return CType(Getter("ShipViaCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ShipViaCode", Value)
    End Set
  End Property

  Public Property ShipViaCodeString() As String Implements IOrderShippingSimpleDetail.ShipViaCodeString
    Get
      ' Reads the same column as ShipViaCode but with Getter's second argument True, and CStr
      ' converts the result to the text exposed here.
      Return CStr(Getter("ShipViaCode", True))
    End Get
    Set(ByVal Value As String)
      ' Finds Value in the list reached through the current ShipViaCode and stores that entry's
      ' code object through the ICode setter, so ShipViaCode must already hold a code before text
      ' can be assigned.
      ShipViaCode = ShipViaCode.List.Item(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property ShippingCalculationCode() As CALNENIX.API.Core.ICode Implements IOrderShippingSimpleDetail.ShippingCalculationCode
    Get
      Return CType(Getter("ShippingCalculationCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ShippingCalculationCode", Value)
    End Set
  End Property

  Public Property ShippingCalculationCodeString() As String Implements IOrderShippingSimpleDetail.ShippingCalculationCodeString
    Get
      Return CStr(Getter("ShippingCalculationCode", True))
    End Get
    Set(ByVal Value As String)
      ' Same lookup as ShipViaCodeString, so ShippingCalculationCode must already hold a code for
      ' this to work.
      ShippingCalculationCode = ShippingCalculationCode.List.Item(Value).ToCodeObject
    End Set
  End Property

  Public Overridable Property EffectiveBeginDate() As Date Implements IOrderShippingSimpleDetail.EffectiveBeginDate
    Get
      ' CDate turns Nothing into Date.MinValue, so an unset begin date reads as the earliest
      ' possible date rather than failing.
      Return CDate(Getter("EffectiveBeginDate"))
    End Get
    Set(ByVal Value As Date)
      Setter("EffectiveBeginDate", Value)
    End Set
  End Property

  Public Overridable Property EffectiveEndDate() As Date Implements IOrderShippingSimpleDetail.EffectiveEndDate
    Get
      Return CDate(Getter("EffectiveEndDate"))
    End Get
    Set(ByVal Value As Date)
      Setter("EffectiveEndDate", Value)
    End Set
  End Property

  Public Overridable Property BaseOrderShipAmount() As Decimal Implements IOrderShippingSimpleDetail.BaseOrderShipAmount
    Get
      ' CDec turns Nothing into 0, so an unset base amount reads as zero.
      Return CDec(Getter("BaseOrderShipAmount"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("BaseOrderShipAmount", Value)
    End Set
  End Property

  Public Overridable Property AmountOrPercent() As Decimal Implements IOrderShippingSimpleDetail.AmountOrPercent
    Get
      Return CDec(Getter("AmountOrPercent"))
    End Get
    Set(ByVal Value As Decimal)
      Setter("AmountOrPercent", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit fields have no setter in this class, so their values come only from what the base
  ''' object already holds.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements IOrderShippingSimpleDetail.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderShippingSimpleDetail.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderShippingSimpleDetail.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderShippingSimpleDetail.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderShippingSimpleDetail.ConcurrencyId
    Get
      ' CLng turns Nothing into 0, so a record with no concurrency value reads as 0.
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  Public Overridable Property CountryCode() As CALNENIX.API.Core.ICode Implements IOrderShippingSimpleDetail.CountryCode
    Get
      Return CType(Getter("CountryCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("CountryCode", Value)
    End Set
  End Property

  Public Property CountryCodeString() As String Implements IOrderShippingSimpleDetail.CountryCodeString
    Get
      Return CStr(Getter("CountryCode", True))
    End Get
    Set(ByVal Value As String)
      ' Same lookup as the other String twins, so CountryCode must already hold a code before text
      ' can be assigned.
      CountryCode = CountryCode.List.Item(Value).ToCodeObject
    End Set
  End Property

  ''' <summary>
  ''' Starts empty and is Friend, so only code in this assembly can change what SortedKey returns.
  ''' </summary>
  Friend _SortedKey As String = String.Empty

  Public Overridable ReadOnly Property SortedKey() As String Implements IOrderShippingSimpleDetail.SortedKey
    Get
      Return _SortedKey
    End Get
  End Property

#End Region

  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Fixes the order of the result; the String twins and SortedKey are not listed, so any of them
    ' that are returned come after these in the collection's default order.
    Dim Properties() As String = New String() {"OrganizationId", _
                                               "OrganizationUnitId", _
                                               "ShipViaCode", _
                                               "ShippingCalculationCode", _
                                               "EffectiveBeginDate", _
                                               "EffectiveEndDate", _
                                               "BaseOrderShipAmount", _
                                               "AmountOrPercent", _
                                               "AddedBy", _
                                               "AddedOn", _
                                               "ChangedBy", _
                                               "ChangedOn", _
                                               "ConcurrencyId", _
                                               "CountryCode"}

    Dim Attributes(0) As Attribute
    Dim Props As PropertyDescriptorCollection

    ' Acts as a filter, so only properties marked bindable are returned.
    Attributes(0) = New BindableAttribute(True)
    ' Descriptors are taken from the API type that App maps to the interface, not from GetType of
    ' this class.
    Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderShippingSimpleDetail)), Attributes)
    ' Sort returns a new collection with the named properties first, in array order.
    Return Props.Sort(Properties)
  End Function

End Class


End Namespace
