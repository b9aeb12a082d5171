' Represents one product star rating as a business object, with typed properties over named
' fields. Each property reads through the inherited Getter and writes through Setter, converting
' the untyped value to the type that IProductStarRating declares. The constructors hand a
' container collection, a data row, a schema or serialized data to the BusinessObject base.
' ContainerType links the object to the ProductStarRatings collection, and PropertyDescriptors
' supplies bindable properties in a fixed column order. Audit and name fields can only be read
' here, and HasAssociatedOrderFlag comes from a Friend field rather than from the stored fields.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

  <Serializable> _
  <Description("Product Star Rating")> _
  Public Class ProductStarRating
    Inherits BusinessObject
    Implements IProductStarRating

#Region " Constructors "

    ''' <summary>
    ''' With no explicit base call, this constructor runs the base class's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object belongs to the container but starts without a
      ' backing data row.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor that hands the stored SerializationInfo to the base class to
    ''' rebuild the object's state.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Create "

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Names ProductStarRatings as the collection type that holds instances of this class.
        Return GetType(ProductStarRatings)
      End Get
    End Property

#End Region

#Region "Properties"

    Public Overridable Property ProductStarRatingId As Long Implements IProductStarRating.ProductStarRatingId
      Get
        ' Getter returns an untyped value, and CLng converts it to Long; the string key must match
        ' the field name that Setter and the descriptor list use.
        Return CLng(Getter("ProductStarRatingId"))
      End Get
      Set(Value As Long)
        ' Writes through the base class by field name, so renaming the key in only one accessor
        ' splits reads and writes apart.
        Setter("ProductStarRatingId", Value)
      End Set
    End Property

    Public Overridable Property ProductId As Long Implements IProductStarRating.ProductId
      Get
        Return CLng(Getter("ProductId"))
      End Get
      Set(Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

    Public Overridable Property ReviewerMasterCustomerId As String Implements IProductStarRating.ReviewerMasterCustomerId
      Get
        Return CStr(Getter("ReviewerMasterCustomerId"))
      End Get
      Set(Value As String)
        Setter("ReviewerMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property ReviewerSubCustomerId As Integer Implements IProductStarRating.ReviewerSubCustomerId
      Get
        Return CInt(Getter("ReviewerSubCustomerId"))
      End Get
      Set(Value As Integer)
        Setter("ReviewerSubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stored as Decimal, so fractional ratings pass through; no range check is applied here.
    ''' </summary>
    Public Overridable Property StarRating As Decimal Implements IProductStarRating.StarRating
      Get
        Return CDec(Getter("StarRating"))
      End Get
      Set(Value As Decimal)
        Setter("StarRating", Value)
      End Set
    End Property

    Public Overridable Property Comments As String Implements IProductStarRating.Comments
      Get
        Return CStr(Getter("Comments"))
      End Get
      Set(Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    Public Overridable Property ReviewDate As Date Implements IProductStarRating.ReviewDate
      Get
        Return CDate(Getter("ReviewDate"))
      End Get
      Set(Value As Date)
        Setter("ReviewDate", Value)
      End Set
    End Property

    Public Overridable Property OrderNumber As String Implements IProductStarRating.OrderNumber
      Get
        Return CStr(Getter("OrderNumber"))
      End Get
      Set(Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' The order line number is held as Decimal and converted with CDec on every read.
    ''' </summary>
    Public Overridable Property OrderLineNumber As Decimal Implements IProductStarRating.OrderLineNumber
      Get
        Return CDec(Getter("OrderLineNumber"))
      End Get
      Set(Value As Decimal)
        Setter("OrderLineNumber", Value)
      End Set
    End Property

    Public Overridable Property InappropriateFlag As Boolean Implements IProductStarRating.InappropriateFlag
      Get
        Return CBool(Getter("InappropriateFlag"))
      End Get
      Set(Value As Boolean)
        Setter("InappropriateFlag", Value)
      End Set
    End Property

    Public Overridable Property InappropriateFlagDate As Date Implements IProductStarRating.InappropriateFlagDate
      Get
        Return CDate(Getter("InappropriateFlagDate"))
      End Get
      Set(Value As Date)
        Setter("InappropriateFlagDate", Value)
      End Set
    End Property

    Public Overridable Property FlaggedByMasterCustomerId As String Implements IProductStarRating.FlaggedByMasterCustomerId
      Get
        Return CStr(Getter("FlaggedByMasterCustomerId"))
      End Get
      Set(Value As String)
        Setter("FlaggedByMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property FlaggedBySubCustomerId As Integer Implements IProductStarRating.FlaggedBySubCustomerId
      Get
        Return CInt(Getter("FlaggedBySubCustomerId"))
      End Get
      Set(Value As Integer)
        Setter("FlaggedBySubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Has no setter, so this class lets callers read the value but never change it; the same holds
    ''' for the other audit fields below.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IProductStarRating.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IProductStarRating.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IProductStarRating.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IProductStarRating.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductStarRating.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' This reviewer name and the flagger name below are read-only here, with no setter.
    ''' </summary>
    Public Overridable ReadOnly Property ReviewerLastFirstName As String Implements IProductStarRating.ReviewerLastFirstName
      Get
        Return CStr(Getter("ReviewerLastFirstName"))
      End Get
    End Property

    Public Overridable ReadOnly Property FlaggedByLastFirstName As String Implements IProductStarRating.FlaggedByLastFirstName
      Get
        Return CStr(Getter("FlaggedByLastFirstName"))
      End Get
    End Property

    ''' <summary>
    ''' Because it is Friend, only code in the same assembly can set it. Its value is kept outside
    ''' the Getter/Setter fields and is False until assigned.
    ''' </summary>
    Friend _HasAssociatedOrderFlag As Boolean
    Public Overridable ReadOnly Property HasAssociatedOrderFlag As Boolean Implements IProductStarRating.HasAssociatedOrderFlag
      Get
        Return _HasAssociatedOrderFlag
      End Get
    End Property

    ''' <summary>
    ''' This is the last entry in the descriptor order, at index 20.
    ''' </summary>
    Public Overridable Property RatingTitle As String Implements IProductStarRating.RatingTitle
      Get
        Return CStr(Getter("RatingTitle"))
      End Get
      Set(Value As String)
        Setter("RatingTitle", Value)
      End Set
    End Property

#End Region

#Region "Property Descriptors"

    ''' <summary>
    ''' Builds the descriptor set that data binding uses: it keeps only the bindable properties of
    ''' the type mapped to the interface and then puts them in column order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim props As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so names(20) holds 21 slots, indices 0 to 20, one for each
      ' assignment below.
      Dim names(20) As String
      Dim attrs(0) As Attribute

      names(0) = "ProductStarRatingId"
      names(1) = "ProductId"
      names(2) = "ReviewerMasterCustomerId"
      names(3) = "ReviewerSubCustomerId"
      names(4) = "StarRating"
      names(5) = "Comments"
      names(6) = "ReviewDate"
      names(7) = "OrderNumber"
      names(8) = "OrderLineNumber"
      names(9) = "InappropriateFlag"
      names(10) = "InappropriateFlagDate"
      names(11) = "FlaggedByMasterCustomerId"
      names(12) = "FlaggedBySubCustomerId"
      names(13) = "AddedBy"
      names(14) = "AddedOn"
      names(15) = "ChangedBy"
      names(16) = "ChangedOn"
      names(17) = "ConcurrencyId"
      names(18) = "ReviewerLastFirstName"
      names(19) = "FlaggedByLastFirstName"
      names(20) = "RatingTitle"

      ' The single filter attribute keeps only the properties marked Bindable(True).
      attrs(0) = New BindableAttribute(True)

      ' Resolves the API type registered for IProductStarRating and asks the shared type cache for
      ' its properties that carry the filter attribute.
      props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductStarRating)), attrs)

      ' PropertyDescriptorCollection.Sort places the listed names first, in this array's order,
      ' and sorts any others by name after them. For example, HasAssociatedOrderFlag is not in the
      ' list, so if it is returned it comes after RatingTitle.
      Return props.Sort(names)
    End Function

#End Region

  End Class

End Namespace
