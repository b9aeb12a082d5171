' Exposes one record of advertising product defaults as a typed business object over storage
' inherited from BusinessObject. Each property reads or writes a named value through the inherited
' Getter and Setter, so the string key is the only link between a property and its stored value.
' The audit fields and ConcurrencyId have no setter here. PropertyDescriptors returns the bindable
' properties in a fixed order, and ContainerType names the collection class for these objects. The
' constructors pass straight to the base class for new, collection-owned, row-backed, schema-based
' and deserialized instances.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports System.Data

Namespace ApplicationInfo
    ''' <summary>
    ''' The class is marked Serializable, and the constructor taking SerializationInfo and
    ''' StreamingContext lets a formatter rebuild an instance through the base class.
    ''' </summary>
    <Serializable(), Description("Application Organization Unit Advertising Prod Defaults Base")> _
    Public Class ApplicationOrganizationUnitAdvertisingProdDefaultsBase
        Inherits BusinessObject
        Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Gives the base class a container with a Nothing row, so there is no existing DataRow
        ''' behind the object when it is built.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow that belongs to the given container. The base class decides
        ''' how property reads and writes reach that row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub


        ''' <summary>
        ''' Returns the plural collection type,
        ''' ApplicationOrganizationUnitAdvertisingProdDefaultsBases, which is the container type for
        ''' this object.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ApplicationOrganizationUnitAdvertisingProdDefaultsBases)
            End Get
        End Property

        ''' <summary>
        ''' Every Boolean getter uses DirectCast, which only unboxes an exact Boolean. Any other
        ''' runtime type coming back from Getter raises InvalidCastException rather than being
        ''' converted.
        ''' </summary>
        Public Overridable Property PrintAdFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.PrintAdFlag
            Get
                Return DirectCast(Me.Getter("PrintAdFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                ' The key passed to Setter must match the key used in the getter and the name
                ' listed in PropertyDescriptors. If they differ, a written value will not be read
                ' back under this property.
                Me.Setter("PrintAdFlag", Value)
            End Set
        End Property

        Public Overridable Property WebAdFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.WebAdFlag
            Get
                Return DirectCast(Me.Getter("WebAdFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("WebAdFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultRequiresContractFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultRequiresContractFlag
            Get
                Return DirectCast(Me.Getter("DefaultRequiresContractFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultRequiresContractFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultFulfillsFreqFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultFulfillsFreqFlag
            Get
                Return DirectCast(Me.Getter("DefaultFulfillsFreqFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultFulfillsFreqFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultInclInPercentFeeFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultInclInPercentFeeFlag
            Get
                Return DirectCast(Me.Getter("DefaultInclInPercentFeeFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultInclInPercentFeeFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultEligForCommissionFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultEligForCommissionFlag
            Get
                Return DirectCast(Me.Getter("DefaultEligForCommissionFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultEligForCommissionFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultRenewableFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultRenewableFlag
            Get
                Return DirectCast(Me.Getter("DefaultRenewableFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultRenewableFlag", Value)
            End Set
        End Property

        Public Overridable Property DefaultInclInPgPlanFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultInclInPgPlanFlag
            Get
                Return DirectCast(Me.Getter("DefaultInclInPgPlanFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultInclInPgPlanFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn only have getters, so callers cannot change
        ''' them through this class or its interface.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.AddedBy
            Get
                Return DirectCast(Me.Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.AddedOn
            Get
                ' The property is declared As Date and the value is cast to DateTime. These are
                ' the same type in Visual Basic, so the cast needs a boxed DateTime.
                Return DirectCast(Me.Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.ChangedBy
            Get
                Return DirectCast(Me.Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.ChangedOn
            Get
                Return DirectCast(Me.Getter("ChangedOn"), DateTime)
            End Get
        End Property

        ''' <summary>
        ''' DirectCast to Long needs a boxed Int64. A stored value boxed as Integer would throw
        ''' InvalidCastException and would not widen.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.ConcurrencyId
            Get
                Return DirectCast(Me.Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property ProductTypeCode As String Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.ProductTypeCode
            Get
                Return DirectCast(Me.Getter("ProductTypeCode"), String)
            End Get
            Set(ByVal Value As String)
                Me.Setter("ProductTypeCode", Value)
            End Set
        End Property

        Public Overridable Property DefaultUseAdvertisingRateCardPricingFlag As Boolean Implements IApplicationOrganizationUnitAdvertisingProdDefaultsBase.DefaultUseAdvertisingRateCardPricingFlag
            Get
                Return DirectCast(Me.Getter("DefaultUseAdvertisingRateCardPricingFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DefaultUseAdvertisingRateCardPricingFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' Shadows hides any base member with the same name, so callers get this list only when
        ''' they call it through this class.
        ''' </summary>
        Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Names the 15 properties of this class in the order the descriptors are returned.
            ' PropertyDescriptorCollection.Sort puts these names first in this order and sorts any
            ' other properties alphabetically after them. A new property left out of this array
            ' would therefore come after the listed ones and not in its intended place.
            Dim columnNames As String() = {"PrintAdFlag", "WebAdFlag", "DefaultRequiresContractFlag", "DefaultFulfillsFreqFlag", "DefaultInclInPercentFeeFlag", "DefaultEligForCommissionFlag", "DefaultRenewableFlag", "DefaultInclInPgPlanFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ProductTypeCode", "DefaultUseAdvertisingRateCardPricingFlag"}
            Dim atts(0) As Attribute

            ' The BindableAttribute(True) is passed as a filter, so the descriptor lookup includes
            ' only properties marked bindable.
            atts(0) = New BindableAttribute(True)

            ' Maps the interface to its API type, gets that type's properties from App.TypeCache
            ' filtered by the attribute array, and then orders them by columnNames.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitAdvertisingProdDefaultsBase)), atts).Sort(columnNames)
        End Function

    End Class

End Namespace
