' Represents one badge line of an order as a business object whose values live in the base class
' and are read and written by string key through Getter and Setter. Each typed property converts
' the stored object with a Visual Basic conversion function, so the key text must match the stored
' field name exactly. Code-valued fields come in pairs: an ICode property, plus a String property
' that reads the same key and, on set, looks the text up through the current code's List.
' PaidBadgeQuantity is the exception and is held in a plain field outside that store. The shared
' PropertyDescriptors function gives binding code an ordered list of the bindable properties.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo


Namespace OrderInfo

  ''' <summary>Order Detail Badge</summary>
  <Serializable, Description("Order Detail Badge")> _
  Public Class OrderDetailBadge
    Inherits BusinessObject
    Implements IOrderDetailBadge

    ''' <summary>
    ''' Backs PaidBadgeQuantity directly instead of going through Getter and Setter, so it is not
    ''' one of the keyed values the base class holds, and it is absent from the ordered names in
    ''' PropertyDescriptors. Friend access lets other code in the same assembly write it without the
    ''' property.
    ''' </summary>
    Friend _PaidBadgeQuantity As Integer

#Region " Methods "

    ''' <summary>New object.</summary>
    Public Sub New()
      ' Relies entirely on the base class defaults; no container or row is supplied.
      MyBase.New()
    End Sub

    ''' <summary>New object</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object is attached to its collection but starts without
      ' loaded data.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>New object from data</summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Hands the row to the base class, which supplies the keyed values that Getter later reads
      ' when the object is built from query results.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>New object from schema</summary>
    Public Sub New(ByVal Schema As ISchema)
      ' Builds the object from a schema instead of from a container or row.
      MyBase.New(Schema)
    End Sub

    ''' <summary>Serialization constructor</summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization of this Serializable type goes through this constructor, and all restoring
      ' is left to the base class.
      MyBase.New(info, context)
    End Sub

    ''' <summary>Container type</summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Tells the base class which collection type holds these objects.
        Return GetType(OrderDetailBadges)
      End Get
    End Property

#End Region

#Region " Business Methods"

    ''' <summary>Order Number.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property OrderNumber() As String Implements IOrderDetailBadge.OrderNumber
      Get
        ' CStr of Nothing yields Nothing, so an unset value comes back as Nothing rather than an
        ' empty string.
        Return CStr(Getter("OrderNumber"))
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property

    ''' <summary>OrderLine Number.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property OrderLineNumber() As Integer Implements IOrderDetailBadge.OrderLineNumber
      Get
        ' CInt of Nothing yields 0, so an unset line number reads as 0. A stored value that cannot
        ' be converted, such as DBNull, raises InvalidCastException.
        Return CInt(Getter("OrderLineNumber"))
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property

    ''' <summary>Badge Sequence.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property BadgeSeq() As Integer Implements IOrderDetailBadge.BadgeSeq
      Get
        Return CInt(Getter("BadgeSeq"))
      End Get
      Set(ByVal Value As Integer)
        Setter("BadgeSeq", Value)
      End Set
    End Property

    ''' <summary>BadgeType.</summary>
    <ItemLookupProperty("OrderDetailBadge", Global.CALNENIX.API.ResourceMessages.OrderDetailBadge_Name, "BadgeType")> _
    Public Overridable Property BadgeTypeCode() As ICode Implements IOrderDetailBadge.BadgeTypeCode
      Get
        ' The stored value is cast straight to ICode. CType throws if the value is some other
        ' type, and Nothing passes through as Nothing.
        Return CType(Getter("BadgeTypeCode"), ICode)
      End Get
      Set(ByVal value As ICode)
        Setter("BadgeTypeCode", value)
      End Set
    End Property

    ''' <summary>BadgeType.</summary>
    Public Property BadgeTypeCodeString() As String Implements IOrderDetailBadge.BadgeTypeCodeString
      Get
        ' Reads the same BadgeTypeCode key as BadgeTypeCode, but through the Getter overload with
        ' True, and converts the result with CStr, so both properties reflect one stored value.
        Return CStr(Getter("BadgeTypeCode", True))
      End Get
      Set(ByVal value As String)
        ' Looks the text up through the List of the code currently held and assigns the resulting
        ' code object through BadgeTypeCode, so Setter runs once under that key. If BadgeTypeCode
        ' is Nothing when this runs, the call on it throws NullReferenceException.
        BadgeTypeCode = BadgeTypeCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>First Name.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property FirstName() As String Implements IOrderDetailBadge.FirstName
      Get
        Return CStr(Getter("FirstName"))
      End Get
      Set(ByVal Value As String)
        Setter("FirstName", Value)
      End Set
    End Property

    ''' <summary>Full Name.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property FullName() As String Implements IOrderDetailBadge.FullName
      Get
        Return CStr(Getter("FullName"))
      End Get
      Set(ByVal Value As String)
        Setter("FullName", Value)
      End Set
    End Property

    ''' <summary>Company Name.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property CompanyName() As String Implements IOrderDetailBadge.CompanyName
      Get
        Return CStr(Getter("CompanyName"))
      End Get
      Set(ByVal Value As String)
        Setter("CompanyName", Value)
      End Set
    End Property

    ''' <summary>Print Date.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PrintDate() As DateTime Implements IOrderDetailBadge.PrintDate
      Get
        ' CDate of Nothing yields DateTime.MinValue, so an unset print date never reads as
        ' Nothing.
        Return CDate(Getter("PrintDate"))
      End Get
      Set(ByVal Value As DateTime)
        Setter("PrintDate", Value)
      End Set
    End Property

    ''' <summary>Print Count.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PrintCount() As Integer Implements IOrderDetailBadge.PrintCount
      Get
        ' An unset count reads as 0 through CInt.
        Return CInt(Getter("PrintCount"))
      End Get
      Set(ByVal Value As Integer)
        Setter("PrintCount", Value)
      End Set
    End Property

    ''' <summary>City.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property City() As String Implements IOrderDetailBadge.City
      Get
        Return CStr(Getter("City"))
      End Get
      Set(ByVal Value As String)
        Setter("City", Value)
      End Set
    End Property

    ''' <summary>State.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property State() As String Implements IOrderDetailBadge.State
      Get
        Return CStr(Getter("State"))
      End Get
      Set(ByVal Value As String)
        Setter("State", Value)
      End Set
    End Property

    ''' <summary>Postal Code.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PostalCode() As String Implements IOrderDetailBadge.PostalCode
      Get
        Return CStr(Getter("PostalCode"))
      End Get
      Set(ByVal Value As String)
        Setter("PostalCode", Value)
      End Set
    End Property

    ''' <summary>Created By.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IOrderDetailBadge.AddedBy
      Get
        ' This class offers no setter for the audit values; they are only read from the store.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    ''' <summary>Created On.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IOrderDetailBadge.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    ''' <summary>Modified By.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderDetailBadge.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    ''' <summary>Modified On.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IOrderDetailBadge.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>Concurrency Control.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderDetailBadge.ConcurrencyId
      Get
        ' Read-only like the audit fields; CLng turns an unset value into 0.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>Booth Number.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property BoothNumber() As String Implements IOrderDetailBadge.BoothNumber
      Get
        Return CStr(Getter("BoothNumber"))
      End Get
      Set(ByVal Value As String)
        Setter("BoothNumber", Value)
      End Set
    End Property

    ''' <summary>Paid Flag.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PaidFlag() As Boolean Implements IOrderDetailBadge.PaidFlag
      Get
        ' CBool of Nothing yields False, so an unset flag reads as not paid.
        Return CBool(Getter("PaidFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("PaidFlag", Value)
      End Set
    End Property

    ''' <summary>Number Badges Paid For.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PaidBadgeQuantity() As Integer Implements IOrderDetailBadge.PaidBadgeQuantity
      Get
        ' Returns the field, not a stored keyed value, so reading or changing it never goes
        ' through Getter or Setter.
        Return _PaidBadgeQuantity
      End Get
      Set(ByVal Value As Integer)
        _PaidBadgeQuantity = Value
      End Set
    End Property

    ''' <summary>Order Detail.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable ReadOnly Property OrderDetail() As IOrderDetail Implements IOrderDetailBadge.OrderDetail
      Get
        ' The related order detail is read from the store and cast to IOrderDetail; this type
        ' gives no way to set it.
        Return CType(Getter("OrderDetail"), IOrderDetail)
      End Get
    End Property

    ''' <summary>Country Code.</summary>
    <ItemLookupProperty("OrderDetailBadge", Global.CALNENIX.API.ResourceMessages.OrderDetailBadge_Name, "Country")> _
    Public Overridable Property CountryCode() As ICode Implements IOrderDetailBadge.CountryCode
      Get
        Return CType(Getter("CountryCode"), ICode)
      End Get
      Set(ByVal value As ICode)
        Setter("CountryCode", value)
      End Set
    End Property

    ''' <summary>Country Code.</summary>
    Public Property CountryCodeString() As String Implements IOrderDetailBadge.CountryCodeString
      Get
        ' Follows the same pattern as BadgeTypeCodeString, under the CountryCode key.
        Return CStr(Getter("CountryCode", True))
      End Get
      Set(ByVal value As String)
        ' Depends on CountryCode already holding a code object, whose List resolves the text; when
        ' it is Nothing the call throws NullReferenceException.
        CountryCode = CountryCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>Related Product Id.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property RelatedProductId() As Long Implements IOrderDetailBadge.RelatedProductId
      Get
        Return CLng(Getter("RelatedProductId"))
      End Get
      Set(ByVal Value As Long)
        Setter("RelatedProductId", Value)
      End Set
    End Property

    ''' <summary>Meeting Badge Master Id.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property MeetingBadgeConfigMasterId() As Long Implements IOrderDetailBadge.MeetingBadgeConfigMasterId
      Get
        ' CLng turns an unset value into 0, so 0 reads the same as no configuration.
        Return CLng(Getter("MeetingBadgeConfigMasterId"))
      End Get
      Set(ByVal Value As Long)
        Setter("MeetingBadgeConfigMasterId", Value)
      End Set
    End Property

    ''' <summary>Nick Name.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property Nickname() As String Implements IOrderDetailBadge.Nickname
      Get
        Return CStr(Getter("Nickname"))
      End Get
      Set(ByVal Value As String)
        Setter("Nickname", Value)
      End Set
    End Property

    ''' <summary>Last Name.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property LastName() As String Implements IOrderDetailBadge.LastName
      Get
        Return CStr(Getter("LastName"))
      End Get
      Set(ByVal Value As String)
        Setter("LastName", Value)
      End Set
    End Property

    ''' <summary>Job Title.</summary>
    <System.ComponentModel.RefreshProperties(RefreshProperties.All)> _
    Public Overridable Property PrimaryJobTitle() As String Implements IOrderDetailBadge.PrimaryJobTitle
      Get
        Return CStr(Getter("PrimaryJobTitle"))
      End Get
      Set(ByVal Value As String)
        Setter("PrimaryJobTitle", Value)
      End Set
    End Property

    ''' <summary>Rate Code.</summary>
    <ItemLookupProperty("OrderDetailBadge", Global.CALNENIX.API.ResourceMessages.OrderDetailBadge_Name, "Rate_Code")> _
    Public Overridable Property RateCode() As ICode Implements IOrderDetailBadge.RateCode
      Get
        Return CType(Getter("RateCode"), ICode)
      End Get
      Set(ByVal value As ICode)
        Setter("RateCode", value)
      End Set
    End Property

    ''' <summary>Rate Code.</summary>
    Public Property RateCodeString() As String Implements IOrderDetailBadge.RateCodeString
      Get
        ' Reads the RateCode key through the Getter overload with True, like the other String
        ' variants.
        Return CStr(Getter("RateCode", True))
      End Get
      Set(ByVal value As String)
        ' Resolves the text through RateCode's current List, then assigns RateCode, which sends
        ' the result to Setter under the RateCode key.
        RateCode = RateCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>Badge Fields.</summary>
    Public Overridable ReadOnly Property BadgeFields() As IMeetingBadgeConfigDetails Implements IOrderDetailBadge.BadgeFields
      Get
        ' Returns the badge field details cast to IMeetingBadgeConfigDetails; there is no setter,
        ' and the name is not among the ordered names in PropertyDescriptors.
        Return CType(Getter("BadgeFields"), IMeetingBadgeConfigDetails)
      End Get
    End Property

    Public Overridable Sub SetDefaultsFromOrderDetail(oDetail As IOrderDetail) Implements IOrderDetailBadge.SetDefaultsFromOrderDetail
      ' Always throws NotImplementedException on this type; being Overridable, it can be replaced
      ' in a derived type.
      Throw New NotImplementedException(" SetDefaultsFromOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Sub SetRequiredBasedOnBadgeConfiguration() Implements IOrderDetailBadge.SetRequiredBasedOnBadgeConfiguration
      ' Also always throws NotImplementedException on this type and is Overridable in the same
      ' way.
      Throw New NotImplementedException(" SetRequiredBasedOnBadgeConfiguration is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region

    ''' <summary>
    ''' Returns property descriptors for data binding, filtered to bindable properties and ordered
    ''' for display.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Only properties marked BindableAttribute(True) pass the filter given to GetProperties.
      Dim attrs() As Attribute = {New BindableAttribute(True)}
      ' Gives the display order for 26 properties. The String variants, PaidBadgeQuantity,
      ' OrderDetail and BadgeFields are not named.
      Dim pNames() As String = {"OrderNumber", "OrderLineNumber", "BadgeSeq", "BadgeTypeCode", "FirstName", "FullName", "CompanyName", "PrintDate", "PrintCount", "City", "State", "PostalCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "BoothNumber", "PaidFlag", "CountryCode", "RelatedProductId", "MeetingBadgeConfigMasterId", "Nickname", "LastName", "PrimaryJobTitle", "RateCode"}
      ' Descriptors come from the type the application maps to IOrderDetailBadge, not from
      ' GetType(OrderDetailBadge). PropertyDescriptorCollection.Sort with a name array puts the
      ' named properties first, in array order, and then the rest alphabetically. For example,
      ' OrderNumber comes first and RateCode 26th, and a bindable property left out of the array,
      ' such as BadgeTypeCodeString if it passes the filter, comes after RateCode in alphabetical
      ' order.
      Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IOrderDetailBadge)), attrs).Sort(pNames)

    End Function

  End Class

End Namespace
