' Exposes one product goal record as a typed object: each property reads or writes one named value
' through the inherited Getter and Setter, keyed by a string equal to the property name. The
' values are a product id, a category key, a yearly goal, twelve monthly goals and two range
' thresholds, all Long, plus read-only audit fields, a concurrency id and two linked objects.
' ContainerType names the BusinessIntelligenceProductGoals collection as the type paired with this
' item. The shared PropertyDescriptors method gives data-binding code the bindable properties in a
' fixed column order.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, and the
    ''' Description text is the caption attached to the type.
    ''' </summary>
    <Serializable(),
     Description("Business Intelligence System Product Goal")>
    Public Class BusinessIntelligenceProductGoal
        Inherits BusinessObject
        Implements IBusinessIntelligenceProductGoal

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Joins a container without a data row, passing Nothing for the row, for objects that are
        ''' not built from loaded data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Used when the object wraps an existing DataRow that belongs to the given container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The signature matches the constructor .NET serialization looks for when restoring an
        ''' object, so it must keep these parameter types; the base restores the state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Names the collection type paired with this item type, so code holding only an item can
        ''' find the class that lists it.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(BusinessIntelligenceProductGoals)
            End Get
        End Property

        ''' <summary>
        ''' Like every property below, the string passed to Getter and Setter is the lookup key and
        ''' equals the text listed in PropertyDescriptors, so renaming a property means changing
        ''' both strings.
        ''' </summary>
        Public Overridable Property ProductId As Long Implements IBusinessIntelligenceProductGoal.ProductId
            Get
                Return Getter(Of Long)("ProductId")
            End Get
            Set(Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property CategoryKey As Long Implements IBusinessIntelligenceProductGoal.CategoryKey
            Get
                Return Getter(Of Long)("CategoryKey")
            End Get
            Set(Value As Long)
                Setter("CategoryKey", Value)
            End Set
        End Property

        ''' <summary>
        ''' The whole-year goal is stored separately from the twelve monthly values; nothing in this
        ''' class sums the months or checks them against it.
        ''' </summary>
        Public Overridable Property YearGoalValue As Long Implements IBusinessIntelligenceProductGoal.YearGoalValue
            Get
                Return Getter(Of Long)("YearGoalValue")
            End Get
            Set(Value As Long)
                Setter("YearGoalValue", Value)
            End Set
        End Property

        ''' <summary>
        ''' First of twelve monthly goals, January through December, each an independent Long that
        ''' this class stores without validation.
        ''' </summary>
        Public Overridable Property JanGoalValue As Long Implements IBusinessIntelligenceProductGoal.JanGoalValue
            Get
                Return Getter(Of Long)("JanGoalValue")
            End Get
            Set(Value As Long)
                Setter("JanGoalValue", Value)
            End Set
        End Property

        Public Overridable Property FebGoalValue As Long Implements IBusinessIntelligenceProductGoal.FebGoalValue
            Get
                Return Getter(Of Long)("FebGoalValue")
            End Get
            Set(Value As Long)
                Setter("FebGoalValue", Value)
            End Set
        End Property

        Public Overridable Property MarGoalValue As Long Implements IBusinessIntelligenceProductGoal.MarGoalValue
            Get
                Return Getter(Of Long)("MarGoalValue")
            End Get
            Set(Value As Long)
                Setter("MarGoalValue", Value)
            End Set
        End Property

        Public Overridable Property AprGoalValue As Long Implements IBusinessIntelligenceProductGoal.AprGoalValue
            Get
                Return Getter(Of Long)("AprGoalValue")
            End Get
            Set(Value As Long)
                Setter("AprGoalValue", Value)
            End Set
        End Property

        Public Overridable Property MayGoalValue As Long Implements IBusinessIntelligenceProductGoal.MayGoalValue
            Get
                Return Getter(Of Long)("MayGoalValue")
            End Get
            Set(Value As Long)
                Setter("MayGoalValue", Value)
            End Set
        End Property

        Public Overridable Property JunGoalValue As Long Implements IBusinessIntelligenceProductGoal.JunGoalValue
            Get
                Return Getter(Of Long)("JunGoalValue")
            End Get
            Set(Value As Long)
                Setter("JunGoalValue", Value)
            End Set
        End Property

        Public Overridable Property JulGoalValue As Long Implements IBusinessIntelligenceProductGoal.JulGoalValue
            Get
                Return Getter(Of Long)("JulGoalValue")
            End Get
            Set(Value As Long)
                Setter("JulGoalValue", Value)
            End Set
        End Property

        Public Overridable Property AugGoalValue As Long Implements IBusinessIntelligenceProductGoal.AugGoalValue
            Get
                Return Getter(Of Long)("AugGoalValue")
            End Get
            Set(Value As Long)
                Setter("AugGoalValue", Value)
            End Set
        End Property

        Public Overridable Property SepGoalValue As Long Implements IBusinessIntelligenceProductGoal.SepGoalValue
            Get
                Return Getter(Of Long)("SepGoalValue")
            End Get
            Set(Value As Long)
                Setter("SepGoalValue", Value)
            End Set
        End Property

        Public Overridable Property OctGoalValue As Long Implements IBusinessIntelligenceProductGoal.OctGoalValue
            Get
                Return Getter(Of Long)("OctGoalValue")
            End Get
            Set(Value As Long)
                Setter("OctGoalValue", Value)
            End Set
        End Property

        Public Overridable Property NovGoalValue As Long Implements IBusinessIntelligenceProductGoal.NovGoalValue
            Get
                Return Getter(Of Long)("NovGoalValue")
            End Get
            Set(Value As Long)
                Setter("NovGoalValue", Value)
            End Set
        End Property

        Public Overridable Property DecGoalValue As Long Implements IBusinessIntelligenceProductGoal.DecGoalValue
            Get
                Return Getter(Of Long)("DecGoalValue")
            End Get
            Set(Value As Long)
                Setter("DecGoalValue", Value)
            End Set
        End Property

        ''' <summary>
        ''' Low and medium thresholds for the goal; they are stored as given, and this class does
        ''' not require low to stay below medium.
        ''' </summary>
        Public Overridable Property GoalLowRange As Long Implements IBusinessIntelligenceProductGoal.GoalLowRange
            Get
                Return Getter(Of Long)("GoalLowRange")
            End Get
            Set(Value As Long)
                Setter("GoalLowRange", Value)
            End Set
        End Property

        Public Overridable Property GoalMediumRange As Long Implements IBusinessIntelligenceProductGoal.GoalMediumRange
            Get
                Return Getter(Of Long)("GoalMediumRange")
            End Get
            Set(Value As Long)
                Setter("GoalMediumRange", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have only a getter, so code using this class cannot set them; their
        ''' values come from whatever fills the underlying record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IBusinessIntelligenceProductGoal.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IBusinessIntelligenceProductGoal.AddedOn
            Get
                Return Getter(Of DateTime)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IBusinessIntelligenceProductGoal.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IBusinessIntelligenceProductGoal.ChangedOn
            Get
                Return Getter(Of DateTime)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only version counter for the record; like the audit fields, it is not writable
        ''' through this class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IBusinessIntelligenceProductGoal.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Linked product object, fetched by key name like the plain values; neither this nor
        ''' DimCategoryInfo appears in the PropertyDescriptors name list.
        ''' </summary>
        Public Overridable ReadOnly Property ProductInfo() As API.ProductInfo.IProduct Implements IBusinessIntelligenceProductGoal.ProductInfo
            Get
                Return Getter(Of API.ProductInfo.IProduct)("ProductInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property DimCategoryInfo() As IBusinessIntelligenceDimCategory Implements IBusinessIntelligenceProductGoal.DimCategoryInfo
            Get
                Return Getter(Of IBusinessIntelligenceDimCategory)("DimCategoryInfo")
            End Get
        End Property

#End Region

#Region " Descriptors "

        ''' <summary>
        ''' Returns the bindable properties of the concrete type registered for
        ''' IBusinessIntelligenceProductGoal, in a fixed order for grids and other binding code.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB declares upper bounds, so attributes(0) holds one element and propertyNames(21)
            ' holds 22, indices 0 to 21; adding a name means raising the bound.
            Dim attributes(0) As Attribute
            Dim propertyNames(21) As String
            propertyNames(0) = "ProductId"
            propertyNames(1) = "CategoryKey"
            propertyNames(2) = "YearGoalValue"
            propertyNames(3) = "JanGoalValue"
            propertyNames(4) = "FebGoalValue"
            propertyNames(5) = "MarGoalValue"
            propertyNames(6) = "AprGoalValue"
            propertyNames(7) = "MayGoalValue"
            propertyNames(8) = "JunGoalValue"
            propertyNames(9) = "JulGoalValue"
            propertyNames(10) = "AugGoalValue"
            propertyNames(11) = "SepGoalValue"
            propertyNames(12) = "OctGoalValue"
            propertyNames(13) = "NovGoalValue"
            propertyNames(14) = "DecGoalValue"
            propertyNames(15) = "GoalLowRange"
            propertyNames(16) = "GoalMediumRange"
            propertyNames(17) = "AddedBy"
            propertyNames(18) = "AddedOn"
            propertyNames(19) = "ChangedBy"
            propertyNames(20) = "ChangedOn"
            propertyNames(21) = "ConcurrencyId"
            ' Only properties marked Bindable(True) pass the filter, and they come from whatever
            ' concrete type App maps the interface to, not necessarily this class.
            attributes(0) = New BindableAttribute(True)
            Dim collection As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBusinessIntelligenceProductGoal)), attributes)
            ' Sort puts the listed names first, in the array's order, then any other descriptors
            ' that passed the filter in the collection's default order.
            Return collection.Sort(propertyNames)
        End Function

#End Region

    End Class

End Namespace
