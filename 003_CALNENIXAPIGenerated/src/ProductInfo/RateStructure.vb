' Represents one rate structure record as a business object whose scalar values live in the
' BusinessObject base and are read and written by property name through Getter and Setter. The
' audit fields and ConcurrencyId have getters only. The Defaults and DefaultRates children are
' fetched through Getter by name in the same way. Three Friend flags hold state outside that row
' storage, and each is read back by its own property. ContainerType links the item to its
' RateStructures collection, and the shared PropertyDescriptors returns the bindable properties in
' a preferred display order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace ProductInfo
<Serializable()> _
<System.ComponentModel.Description("Rate Structure")> _
Public Class RateStructure
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IRateStructure

    ''' <summary>
    ''' Friend, so other code in the same assembly can assign it; within this class it is only read,
    ''' through CanDeleteStructure.
    ''' </summary>
    Friend _CanDeleteStructure As Boolean
    ''' <summary>
    ''' Backing field for PreventRecursion; unlike the row-backed properties, it never passes
    ''' through Setter.
    ''' </summary>
    Friend _PreventRecursion As Boolean
    ''' <summary>
    ''' Read through IsObjectNew and kept apart from the base row values, like the other two flags.
    ''' </summary>
    Friend _IsObjectNew As Boolean

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Serialization"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "ContainerType() Override"
    ''' <summary>
    ''' Ties this item to RateStructures as its collection type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(RateStructures)
        End Get
    End Property
#End Region


#Region "Properties"

    ''' <summary>
    ''' Each string key passed to Getter and Setter must match a property name known to the base
    ''' storage; a misspelt key is a plain string, so the compiler cannot catch it.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ProductInfo.IRateStructure.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ProductInfo.IRateStructure.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.ProductInfo.IRateStructure.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.ProductInfo.IRateStructure.SortOrder
        Get
            ' If Getter returns Nothing, CType yields 0 here, False for the Boolean properties and
            ' Date.MinValue for the dates, so an unset value cannot be told apart from that
            ' default.
            Return CType(Getter("SortOrder"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SortOrder", Value)
        End Set
    End Property

    Public Overridable Property DefaultStructureFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.DefaultStructureFlag
        Get
            Return CType(Getter("DefaultStructureFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("DefaultStructureFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields expose no setter, so callers of this class cannot change them; any value
    ''' comes from the base storage.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IRateStructure.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ProductInfo.IRateStructure.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IRateStructure.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ProductInfo.IRateStructure.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IRateStructure.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable Property MemberPriceFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.MemberPriceFlag
        Get
            Return CType(Getter("MemberPriceFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("MemberPriceFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Child objects are fetched through Getter like scalar values and offered without a setter, so
    ''' callers cannot swap the reference through this property.
    ''' </summary>
    Public Overridable ReadOnly Property Defaults() As CALNENIX.API.ProductInfo.IRateStructureDefaults Implements CALNENIX.API.ProductInfo.IRateStructure.Defaults
        Get
            Return CType(Getter("Defaults"), CALNENIX.API.ProductInfo.IRateStructureDefaults)
        End Get
    End Property

    Public Overridable ReadOnly Property DefaultRates() As CALNENIX.API.ProductInfo.IRateStructureDefaultRates Implements CALNENIX.API.ProductInfo.IRateStructure.DefaultRates
        Get
            Return CType(Getter("DefaultRates"), CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
        End Get
    End Property

    Public Overridable Property RateStructure() As String Implements CALNENIX.API.ProductInfo.IRateStructure.RateStructure
        Get
            Return CType(Getter("RateStructure"), String)
        End Get
        Set(ByVal Value As String)
            Setter("RateStructure", Value)
        End Set
    End Property

    Public Overridable Property CanPurchaseMemberProductsFlag() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.CanPurchaseMemberProductsFlag
        Get
            Return CType(Getter("CanPurchaseMemberProductsFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("CanPurchaseMemberProductsFlag", Value)
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Returns the Friend field directly, so the result reflects whatever assembly code last
    ''' assigned it, and is False until then.
    ''' </summary>
    Public Overridable ReadOnly Property CanDeleteStructure() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.CanDeleteStructure
        Get
            Return _CanDeleteStructure
        End Get
    End Property

    ''' <summary>
    ''' Any caller can set this, and the value is not stored through Setter, so it never becomes
    ''' part of the object's row values.
    ''' </summary>
    Public Overridable Property PreventRecursion() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.PreventRecursion
        Get
            Return _PreventRecursion
        End Get
        Set(ByVal Value As Boolean)
            _PreventRecursion = Value
        End Set
    End Property

    Public Overridable ReadOnly Property IsObjectNew() As Boolean Implements CALNENIX.API.ProductInfo.IRateStructure.IsObjectNew
        Get
            Return _IsObjectNew
        End Get
    End Property

    Public Overridable Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Integer = -1) Implements CALNENIX.API.ProductInfo.IRateStructure.MoveSortOrderUp
        ' Will be handled in the base layer

        Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")

    End Sub

    Public Overridable Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Integer = -1) Implements CALNENIX.API.ProductInfo.IRateStructure.MoveSortOrderDown
        ' Will be handled in the base layer

        Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")

    End Sub

#Region "PropertyDescriptors() Method"

    ''' <summary>
    ''' Resolves the concrete API type registered for IRateStructure, keeps only the properties
    ''' marked Bindable(True), and returns them sorted.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Because the type is looked up by interface, properties added by whichever type is mapped
        ' to that interface are included, not just the ones declared here.
        Dim Type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IRateStructure))
        ' Just incase we are on the core layer, set up a list of the properties in our preferred order
        Dim SortOrder As String() = {"OrganizationId", "OrganizationUnitId", "Description", "SortOrder", "DefaultStructureFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "MemberPriceFlag", "RateStructure", "CanPurchaseMemberProductsFlag"}
        ' Get the prop collection with only bindable properties
        Dim PropertyFilterAttributes As Attribute() = New Attribute() {New BindableAttribute(True)}
        ' Sort places the listed names first, in array order, and the remaining properties after
        ' them by name, so bindable Defaults and DefaultRates, which are absent from the array,
        ' come last.
        Dim props As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Type, PropertyFilterAttributes)

        ' Sort them in our preferred order
        Return props.Sort(SortOrder)

    End Function

#End Region

End Class
End Namespace
