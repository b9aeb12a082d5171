' Wraps one advertising ad size record as a business object: each typed property reads or writes a
' named field through the base class's Getter and Setter and converts the returned object with
' CStr, CDec, CBool, CDate, CLng or CType. The audit fields, ConcurrencyId and Products have
' getters only here, so callers cannot assign them through this class. ContainerType reports
' AdvertisingAdSizes as the collection type for these items. The shared PropertyDescriptors builds
' a fixed, bindable column order for data binding.
Namespace AdvertisingInfo

  <Serializable(), ComponentModel.Description("Advertising Ad Size")> _
      Public Class AdvertisingAdSize
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing for the row, so the object belongs to its collection but starts without a
    ''' backing DataRow; the two-argument overload supplies one.
    ''' </summary>
    Public Sub New(Container As Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As Core.IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor; all state is restored by the base class, as this class adds no
    ''' fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                     ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(AdvertisingAdSizes)
      End Get
    End Property


    Public Overridable Property AdSizeCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.AdSizeCode
      Get
        Return CStr(Getter("AdSizeCode"))
      End Get
      Set(value As String)
        Setter("AdSizeCode", value)
      End Set
    End Property

    Public Overridable Property Description As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.Description
      Get
        Return CStr(Getter("Description"))
      End Get
      Set(value As String)
        Setter("Description", value)
      End Set
    End Property

    Public Overridable Property AdSizePercent As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.AdSizePercent
      Get
        ' CDec turns a Nothing value into 0, while a value it cannot convert, such as DBNull,
        ' throws InvalidCastException.
        Return CDec(Getter("AdSizePercent"))
      End Get
      Set(value As Decimal)
        Setter("AdSizePercent", value)
      End Set
    End Property

    Public Overridable Property EnableForPrintProductFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.EnableForPrintProductFlag
      Get
        ' CBool maps Nothing to False, so a flag with no stored value reads as False here.
        Return CBool(Getter("EnableForPrintProductFlag"))
      End Get
      Set(value As Boolean)
        Setter("EnableForPrintProductFlag", value)
      End Set
    End Property

    Public Overridable Property EnableForWebProductFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.EnableForWebProductFlag
      Get
        Return CBool(Getter("EnableForWebProductFlag"))
      End Get
      Set(value As Boolean)
        Setter("EnableForWebProductFlag", value)
      End Set
    End Property

    Public Overridable Property EnableForAllProductsFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.EnableForAllProductsFlag
      Get
        Return CBool(Getter("EnableForAllProductsFlag"))
      End Get
      Set(value As Boolean)
        Setter("EnableForAllProductsFlag", value)
      End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set(value As Boolean)
        Setter("ActiveFlag", value)
      End Set
    End Property

    ''' <summary>
    ''' This and the audit and concurrency values below expose no setter on this class and can only
    ''' be read through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property


    Public Overridable ReadOnly Property Products As CALNENIX.API.AdvertisingInfo.IAdvertisingProducts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.Products
      Get
        ' CType passes Nothing through unchanged but throws InvalidCastException if Getter returns
        ' an object that does not implement IAdvertisingProducts.
        Return CType(Getter("Products"), CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
      End Get
    End Property

    Public Overridable Property FrequencyCreditQuantity As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize.FrequencyCreditQuantity
      Get
        Return CLng(Getter("FrequencyCreditQuantity"))
      End Get
      Set(value As Long)
        Setter("FrequencyCreditQuantity", value)
      End Set
    End Property


    ''' <summary>
    ''' Asks the type cache for the bindable properties of whatever class App maps to
    ''' IAdvertisingAdSize, then orders them by the fixed name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 12 gives 13 slots, one per name assigned below, so putting another
      ' property in the order means raising this bound too.
      Dim oSort(12) As String
      Dim oAttributes(0) As System.Attribute
      Dim oReturn As ComponentModel.PropertyDescriptorCollection
      oSort(0) = "AdSizeCode"
      oSort(1) = "Description"
      oSort(2) = "AdSizePercent"
      oSort(3) = "EnableForPrintProductFlag"
      oSort(4) = "EnableForWebProductFlag"
      oSort(5) = "EnableForAllProductsFlag"
      oSort(6) = "ActiveFlag"
      oSort(7) = "AddedBy"
      oSort(8) = "AddedOn"
      oSort(9) = "ChangedBy"
      oSort(10) = "ChangedOn"
      oSort(11) = "ConcurrencyId"
      oSort(12) = "FrequencyCreditQuantity"
      ' Only properties carrying Bindable(True) are returned, so a property without that attribute
      ' is left out even if it is named in oSort.
      oAttributes(0) = New System.ComponentModel.BindableAttribute(True)
      oReturn = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)), oAttributes)
      ' Names in oSort come first, in that order, and any other returned descriptor follows in the
      ' collection's default order.
      Return oReturn.Sort(oSort)
    End Function

  End Class

End Namespace
