' Wraps one detail-year row of an advertising schedule as a bindable business object whose
' properties read and write named fields through the base class Getter and Setter. Each
' code-valued field has a typed ICode property and a String companion. The companion reads through
' the two-argument Getter and writes by resolving the text into a code object and assigning it
' through the typed property, so both paths end in the same Setter call. The audit fields and
' ConcurrencyId are read-only here. ContainerType ties the item to the
' AdvertisingScheduleDetailYears collection, and the shared PropertyDescriptors supplies bindable
' descriptors in a fixed display order.
Option Explicit On
Option Strict On

Namespace AdvertisingInfo
<Serializable(), System.ComponentModel.Description("Advertising Schedule Detail Year")>
Public Class AdvertisingScheduleDetailYear
    Inherits Core.BusinessObject
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear

    ''' <summary>
    ''' The parameterless form leaves all construction to the base class's default constructor, with
    ''' no container, row or schema supplied.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        ' Passing Nothing as the row attaches the item to its container without a DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the item from a schema alone, with no container.
    ''' </summary>
    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern; it hands the stored state to the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides Overloads ReadOnly Property ContainerType As Type
        Get
            ' Returns the collection class this item belongs to, AdvertisingScheduleDetailYears,
            ' rather than the item's own type.
            Return GetType(AdvertisingScheduleDetailYears)
        End Get
    End Property

    ''' <summary>
    ''' Key field shared with the parent schedule: the DetailYears relationship in
    ''' AdvertisingSchedules pairs its OrganizationId, OrganizationUnitId and AdvertisingScheduleId
    ''' with the same-named properties here.
    ''' </summary>
    Public Overridable Overloads Property AdvertisingScheduleId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.AdvertisingScheduleId
        Get
            Return CType(Getter("AdvertisingScheduleId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("AdvertisingScheduleId", Value)
        End Set
    End Property

    Public Overridable Overloads Property RateCardYearCode() As Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateCardYearCode
        Get
            Return CType(Getter("RateCardYearCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("RateCardYearCode", Value)
        End Set
    End Property

    Public Property RateCardYearCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateCardYearCodeString
        Get
            ' The extra True argument selects a second form of the lookup on the same
            ' RateCardYearCode field, whose result is cast to String rather than ICode.
            Return CType(Getter("RateCardYearCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text by calling List on the current RateCardYearCode object and
            ' converting the match with ToCodeObject, then assigns it through the typed property
            ' so the change goes through that property's Setter.
            RateCardYearCode = RateCardYearCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Overloads Property RateCode() As Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateCode
        Get
            Return CType(Getter("RateCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("RateCode", Value)
        End Set
    End Property

    Public Property RateCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateCodeString
        Get
            Return CType(Getter("RateCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Same resolve-then-assign pattern as RateCardYearCodeString, using the current
            ' RateCode object's List.
            RateCode = RateCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Overloads Property OrganizationId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Overloads Property OrganizationUnitId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Overloads Property Price() As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.Price
        Get
            ' CDec turns a Nothing field into 0, so an unset price reads as zero.
            Return CDec(Getter("Price"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("Price", Value)
        End Set
    End Property

    Public Overridable Overloads Property TaxableAmount() As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.TaxableAmount
        Get
            Return CDec(Getter("TaxableAmount"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("TaxableAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Audit properties expose no setter, so callers cannot change through this interface who added
    ''' or changed the row.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property AddedBy() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.AddedOn
        Get
            ' CDate of Nothing yields DateTime.MinValue, so an unset date reads as that value
            ' instead of failing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable Overloads ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.ConcurrencyId
        Get
            ' Read-only here; CLng of Nothing gives 0.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable Overloads Property CurrencyCode() As Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("CurrencyCode", Value)
        End Set
    End Property

    Public Property CurrencyCodeString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.CurrencyCodeString
        Get
            Return CType(Getter("CurrencyCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Same resolve-then-assign pattern as the other String companions, using the current
            ' CurrencyCode object's List.
            CurrencyCode = CurrencyCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Overloads Property RateStructure() As Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateStructure
        Get
            Return CType(Getter("RateStructure"), Core.ICode)
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("RateStructure", Value)
        End Set
    End Property

    Public Property RateStructureString() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear.RateStructureString
        Get
            Return CType(Getter("RateStructure", True), String)
        End Get
        Set(ByVal Value As String)
            ' Same pattern again, resolving through the current RateStructure object's List.
            RateStructure = RateStructure.List(Value).ToCodeObject
        End Set
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Attributes() As System.Attribute
        Dim OurPropertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 13 gives 14 slots, indexes 0 to 13, one per listed property; adding a
        ' property means raising this bound along with a new assignment.
        Dim PropertyOrder(13) As String
        ' One-element attribute array, filled below with the Bindable(True) attribute.
        ReDim Attributes(0)
        PropertyOrder(0) = "AdvertisingScheduleId"
        PropertyOrder(1) = "RateCardYearCode"
        PropertyOrder(2) = "RateCode"
        PropertyOrder(3) = "OrganizationId"
        PropertyOrder(4) = "OrganizationUnitId"
        PropertyOrder(5) = "Price"
        PropertyOrder(6) = "TaxableAmount"
        PropertyOrder(7) = "AddedBy"
        PropertyOrder(8) = "AddedOn"
        PropertyOrder(9) = "ChangedBy"
        PropertyOrder(10) = "ChangedOn"
        PropertyOrder(11) = "ConcurrencyId"
        PropertyOrder(12) = "CurrencyCode"
        PropertyOrder(13) = "RateStructure"
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Descriptors come from the concrete type App maps to the interface, not necessarily this
        ' class, with Bindable(True) passed as the attribute filter.
        OurPropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear)), Attributes)
        ' PropertyDescriptorCollection.Sort puts the named descriptors first in the array's order
        ' and sorts the rest by name, so the String companions, if they are returned, come after
        ' RateStructure.
        Return OurPropertyDescriptorCollection.Sort(PropertyOrder)
    End Function

End Class
End Namespace
