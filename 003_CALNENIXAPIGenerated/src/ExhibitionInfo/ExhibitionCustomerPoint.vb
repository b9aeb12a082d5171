' Wraps one exhibition customer point record as a bindable business object whose values are held
' by the base class and read or written by column name through Getter and Setter. Each typed
' property converts the stored value with CStr, CInt, CLng, CDec or CDate on every read. The
' constructors hand a container collection, a data row, a schema or serialization state to the
' base class. ContainerType links instances to the ExhibitionCustomerPoints collection, and
' PropertyDescriptors gives data binding a fixed column order.
Namespace ExhibitionInfo
''' <summary>
''' Serializable works together with the constructor that takes SerializationInfo so instances can
''' be serialized, and the description attribute gives component tooling the display text for the
''' type.
''' </summary>
<Serializable, ComponentModel.DescriptionAttribute("Exhibition Customer Point")> _
Public Class ExhibitionCustomerPoint
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint

    ''' <summary>
    ''' This value is not stored through Getter and Setter. Friend access means only code in the
    ''' same assembly can assign it, and it starts as an empty string rather than Nothing.
    ''' </summary>
    Friend _ExhibitionShortName As String = String.Empty

    ''' <summary>
    ''' Creates an object with no container, row or schema, leaving its initial state to the base
    ''' class default constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passing Nothing as the row ties the object to its collection without binding it to an
        ' existing DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        ' Binds the object to an existing DataRow and its owning collection, so the property
        ' getters below work on that row's values.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor that the Serializable pattern needs, and the base class
        ' restores the saved state.
        MyBase.New(info, context)
    End Sub

#Region "Base Type Overrides"

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports the collection type that holds these objects, so it must stay in step with
            ' the ExhibitionCustomerPoints class.
            Return GetType(ExhibitionCustomerPoints)
        End Get
    End Property

#End Region

#Region "Custom Property Getters/Setters"

    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.MasterCustomerId
        Get
            ' The column name string must match exactly what the base class stores. Renaming the
            ' property without changing this string breaks the mapping.
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.SubCustomerId
        Get
            ' CInt converts whatever object Getter returns, so a stored Long or Decimal is
            ' narrowed or rounded to Integer here.
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property ProductId() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ProductId
        Get
            Return CLng(Getter("ProductId"))
        End Get
        Set(ByVal Value As Int64)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property ShowPoints() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ShowPoints
        Get
            Return CLng(Getter("ShowPoints"))
        End Get
        Set(ByVal Value As Int64)
            Setter("ShowPoints", Value)
        End Set
    End Property

    Public Overridable Property SpacePoints() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.SpacePoints
        Get
            Return CLng(Getter("SpacePoints"))
        End Get
        Set(ByVal Value As Int64)
            Setter("SpacePoints", Value)
        End Set
    End Property

    Public Overridable Property SpecialPoints() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.SpecialPoints
        Get
            Return CLng(Getter("SpecialPoints"))
        End Get
        Set(ByVal Value As Int64)
            Setter("SpecialPoints", Value)
        End Set
    End Property

    Public Overridable Property Violations() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.Violations
        Get
            Return CLng(Getter("Violations"))
        End Get
        Set(ByVal Value As Int64)
            Setter("Violations", Value)
        End Set
    End Property

    Public Overridable Property TotalPoints() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.TotalPoints
        Get
            ' TotalPoints is a stored value and is not computed from ShowPoints, SpacePoints,
            ' SpecialPoints and Violations here, so changing those does not update it.
            Return CLng(Getter("TotalPoints"))
        End Get
        Set(ByVal Value As Int64)
            Setter("TotalPoints", Value)
        End Set
    End Property

    Public Overridable Property ValueFactor() As Decimal Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ValueFactor
        Get
            ' CDec keeps the factor as Decimal and avoids floating point rounding.
            Return CDec(Getter("ValueFactor"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("ValueFactor", Value)
        End Set
    End Property

    Public Overridable Property SquareUnits() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.SquareUnits
        Get
            Return CLng(Getter("SquareUnits"))
        End Get
        Set(ByVal Value As Int64)
            Setter("SquareUnits", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy and the other audit fields below have no setter, so their values come only from the
    ''' underlying data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ProductInfo
        Get
            ' DirectCast succeeds only if the stored object implements IProduct or is Nothing, and
            ' any other type throws InvalidCastException.
            Return DirectCast(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable ReadOnly Property ExhibitionShortName() As String Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint.ExhibitionShortName
        Get
            ' Returns the Friend field directly and does not go through Getter.
            Return _ExhibitionShortName
        End Get
    End Property

#End Region

#Region "Static Methods"

	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		' The upper bound 16 - 1 = 15 gives slots 0 to 15 for sixteen names, so adding a property
		' to the list also means raising this size.
		Dim PropertiesInOrder(16 - 1) As String
		PropertiesInOrder(0) = "MasterCustomerId"
		PropertiesInOrder(1) = "SubCustomerId"
		PropertiesInOrder(2) = "ProductId"
		PropertiesInOrder(3) = "ShowPoints"
		PropertiesInOrder(4) = "SpacePoints"
		PropertiesInOrder(5) = "SpecialPoints"
		PropertiesInOrder(6) = "Violations"
		PropertiesInOrder(7) = "TotalPoints"
		PropertiesInOrder(8) = "ValueFactor"
		PropertiesInOrder(9) = "SquareUnits"
		PropertiesInOrder(10) = "Comments"
		PropertiesInOrder(11) = "AddedBy"
		PropertiesInOrder(12) = "AddedOn"
		PropertiesInOrder(13) = "ChangedBy"
		PropertiesInOrder(14) = "ChangedOn"
		PropertiesInOrder(15) = "ConcurrencyId"
		Dim Attributes(0) As Attribute
		' Filtering on Bindable(True) keeps only properties marked bindable in the returned
		' collection.
		Attributes(0) = New ComponentModel.BindableAttribute(True)
		' Resolves the concrete API type registered for the interface and reads its property
		' descriptors through the type cache.
		Dim Props As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoint)), Attributes)
		' Sort puts the named descriptors first in array order, and any descriptor not named here,
		' such as ProductInfo, comes after them.
		Return Props.Sort(PropertiesInOrder)
	End Function

#End Region

End Class
End Namespace
