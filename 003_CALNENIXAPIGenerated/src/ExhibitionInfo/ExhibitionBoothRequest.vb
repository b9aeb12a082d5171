' Wraps one exhibition booth request as a business object whose typed properties read and write
' named fields through the base class's Getter and Setter. The constructors forward to
' BusinessObject for a standalone object, one bound to a collection, with or without a data row,
' one built from a schema, or one rebuilt by deserialization. Each code-typed field has a string
' companion that reads display text and writes by looking the text up in the code's own list. The
' audit and concurrency fields have no setters. PropertyDescriptors supplies the bindable
' properties in a fixed order for data binding.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ExhibitionInfo

#End Region

Namespace ExhibitionInfo

  ''' <summary>
  ''' Marked Serializable, so the SerializationInfo constructor below is what rebuilds an instance
  ''' when it is deserialized.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("Exhibition Booth Request")> _
  Public Class ExhibitionBoothRequest
    Inherits BusinessObject
    Implements IExhibitionBoothRequest

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passing Nothing as the row ties the object to its collection without any existing data row
      ' behind it.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor; it hands info and context straight to the base class, so nothing
    ''' specific to this type is read here.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Tells the base class which collection type holds these objects; ExhibitionBoothRequests is
    ''' the matching plural class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        Return GetType(ExhibitionBoothRequests)
      End Get
    End Property

#Region " Exhibition Booth Request Id Property "

    <System.ComponentModel.Description("Exhibition Booth Request Id")> _
    Public Overridable Property ExhibitionBoothRequestId As Long Implements IExhibitionBoothRequest.ExhibitionBoothRequestId
      Get
        ' Getter returns Object, so CType unboxes it to Long under Option Strict. A stored Nothing
        ' reads as 0, and a value of another type throws InvalidCastException.
        Return CType(Getter("ExhibitionBoothRequestId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ExhibitionBoothRequestId", Value)
      End Set
    End Property

#End Region

#Region " Product Id Property "

    <System.ComponentModel.Description("Id of the exhibition product")> _
    Public Overridable Property ProductId As Long Implements IExhibitionBoothRequest.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

#End Region

#Region " Location Code Type "

    <System.ComponentModel.Description("The event location of the exhibition")> _
    Public Overridable Property Location As ICode Implements IExhibitionBoothRequest.Location
      Get
        Return CType(Getter("Location"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("Location", Value)
      End Set
    End Property

    ''' <summary>
    ''' Just like the property above, except the type is converted to string
    ''' </summary>
    ''' 
    <System.ComponentModel.Description("The event location of the exhibition")> _
    Public Property LocationString As String Implements IExhibitionBoothRequest.LocationString
      Get
        ' The second argument of True makes Getter return a value for the same "Location" key that
        ' can be cast to String, rather than the ICode object.
        Return CType(Getter("Location", True), String)
      End Get
      Set(ByVal Value As String)
        ' Reads the current Location to reach its List, finds the entry for Value and converts it
        ' to a code object. Location must already hold a code object, or this throws
        ' NullReferenceException. The result is assigned through the overridable Location setter,
        ' so any override of that setter also runs here.
        Location = Location.List(Value).ToCodeObject()
      End Set
    End Property

#End Region

#Region " Master Customer Id Property "

    <System.ComponentModel.Description("Master Customer Number")> _
    Public Overridable Property MasterCustomerId As String Implements IExhibitionBoothRequest.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

#End Region

#Region " Sub Customer Id Property "

    <System.ComponentModel.Description("Sub Customer Number")> _
    Public Overridable Property SubCustomerId As Integer Implements IExhibitionBoothRequest.SubCustomerId
      Get
        ' Int32 and Integer are the same type, so this cast matches the property's declared type.
        Return CType(Getter("SubCustomerId"), Int32)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

#End Region

#Region " Booth Number Property "

    <System.ComponentModel.Description("The Booth Number")> _
    Public Overridable Property BoothNumber As String Implements IExhibitionBoothRequest.BoothNumber
      Get
        Return CType(Getter("BoothNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BoothNumber", Value)
      End Set
    End Property

#End Region

#Region " Booth Type Code Type "

    <System.ComponentModel.Description("Describes the type of booth")> _
    Public Overridable Property BoothTypeCode As ICode Implements IExhibitionBoothRequest.BoothTypeCode
      Get
        Return CType(Getter("BoothTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("BoothTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Just like the property above, except the type is converted to string
    ''' </summary>
    ''' 
    <System.ComponentModel.Description("Describes the type of booth")> _
    Public Property BoothTypeCodeString As String Implements IExhibitionBoothRequest.BoothTypeCodeString
      Get
        ' Same pattern as LocationString: the flag makes Getter return text for "BoothTypeCode"
        ' instead of the ICode.
        Return CType(Getter("BoothTypeCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through the current BoothTypeCode's own code list, so BoothTypeCode
        ' must not be Nothing when a string is assigned.
        BoothTypeCode = BoothTypeCode.List(Value).ToCodeObject()
      End Set
    End Property

#End Region

#Region " Booth Size Property "

    <System.ComponentModel.Description("The Booth Size")> _
    Public Overridable Property BoothSize As String Implements IExhibitionBoothRequest.BoothSize
      Get
        Return CType(Getter("BoothSize"), String)
      End Get
      Set(ByVal Value As String)
        Setter("BoothSize", Value)
      End Set
    End Property

#End Region

#Region " Added By Property "

    <System.ComponentModel.Description("Identifies the Added By.")> _
    Public Overridable ReadOnly Property AddedBy As String Implements IExhibitionBoothRequest.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

#End Region

#Region " Added On Property "

    <System.ComponentModel.Description("Date and time on which the Exhibition Booth Request was added.")> _
    Public Overridable ReadOnly Property AddedOn As DateTime Implements IExhibitionBoothRequest.AddedOn
      Get
        ' A stored Nothing reads as DateTime's default value (MinValue), not as an empty date.
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

#End Region

#Region " Changed By Property "

    <System.ComponentModel.Description("Identifies the Changed By.")> _
    Public Overridable ReadOnly Property ChangedBy As String Implements IExhibitionBoothRequest.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

#End Region

#Region " Changed On Property "

    <System.ComponentModel.Description("Date and time on which the Exhibition Booth Request was updated.")> _
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements IExhibitionBoothRequest.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

#End Region

#Region " Concurrency Id Property "

    <System.ComponentModel.Description("Concurrency Id")> _
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IExhibitionBoothRequest.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

#Region " Priority of Exhibition Booth Request"

    <System.ComponentModel.Description("Exhibition Booth Request Priority")> _
    Public Overridable Property Priority As Integer Implements IExhibitionBoothRequest.Priority
      Get
        Return CType(Getter("Priority"), Int32)
      End Get
      Set(ByVal Value As Integer)
        Setter("Priority", Value)
      End Set
    End Property

#End Region

#Region " Request Date of Exhibition Booth Request"

    <System.ComponentModel.Description("Exhibition Booth Request RequestDate")> _
    Public Overridable Property RequestDate As DateTime Implements IExhibitionBoothRequest.RequestDate
      Get
        Return CType(Getter("RequestDate"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("RequestDate", Value)
      End Set
    End Property

#End Region

#Region " Comments "
    <System.ComponentModel.Description("Comments")> _
    Public Overridable Property Comments As String Implements IExhibitionBoothRequest.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal value As String)
        Setter("Comments", value)
      End Set
    End Property
#End Region

#Region " Length Property "

    <System.ComponentModel.Description("Length of Booth")> _
    Public Overridable Property Length As Decimal Implements IExhibitionBoothRequest.Length
      Get
        ' Length and Width are Decimal and kept separate from the free-text BoothSize; nothing
        ' here computes one from the other.
        Return CType(Getter("Length"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("Length", Value)
      End Set
    End Property

#End Region

#Region " Width Property "

    <System.ComponentModel.Description("Width of Booth")> _
    Public Overridable Property Width As Decimal Implements IExhibitionBoothRequest.Width
      Get
        Return CType(Getter("Width"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("Width", Value)
      End Set
    End Property

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Shared, so binding code can get the column layout without creating an instance. The result
    ''' is built from the API type registered for the interface, not from this class's own
    ''' reflection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim attributes() As System.Attribute
      Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
      ' VB array bounds are inclusive, so (17) gives 18 slots, indices 0 through 17. Adding a
      ' property to the order means raising this bound and filling the new slot.
      Dim orderedProperties(17) As String

      ' A one-element attribute array, so exactly one attribute is passed along with the type
      ' below.
      attributes = New System.Attribute(0) {}

      ' The names must match the property names exactly; a name that matches no descriptor places
      ' nothing in the sorted result.
      orderedProperties(0) = "ExhibitionBoothRequestId"
      orderedProperties(1) = "ProductId"
      orderedProperties(2) = "Location"
      orderedProperties(3) = "MasterCustomerId"
      orderedProperties(4) = "SubCustomerId"
      orderedProperties(5) = "BoothNumber"
      orderedProperties(6) = "BoothTypeCode"
      orderedProperties(7) = "BoothSize"
      orderedProperties(8) = "AddedBy"
      orderedProperties(9) = "AddedOn"
      orderedProperties(10) = "ChangedBy"
      orderedProperties(11) = "ChangedOn"
      orderedProperties(12) = "ConcurrencyId"
      orderedProperties(13) = "Priority"
      orderedProperties(14) = "RequestDate"
      orderedProperties(15) = "Comments"
      orderedProperties(16) = "Length"
      orderedProperties(17) = "Width"

      ' BindableAttribute(True) is the single attribute handed to App.TypeCache.GetProperties
      ' together with the type.
      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' GetAPITypeForInterface maps IExhibitionBoothRequest to its registered API type, and the
      ' descriptors are read from that type.
      descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IExhibitionBoothRequest)), attributes)

      ' PropertyDescriptorCollection.Sort puts the listed names first, in the order given, and
      ' sorts any others after them by name, so the string companions such as LocationString come
      ' after Width.
      Return descriptors.Sort(orderedProperties)

    End Function

#End Region

  End Class

End Namespace
