' Wraps one application subcode record as a bindable business object. Its typed properties read
' and write named values through the inherited Getter and Setter, each keyed by a string that
' matches the property name. The product option image bytes, the image-changed flag and three
' option captions are kept in Friend fields on the instance instead, so other code in the assembly
' can fill them outside the keyed storage. The three image methods always throw, which leaves
' their behaviour to an overriding class. PropertyDescriptors supplies the shared, ordered
' descriptor list used for data binding, and ContainerType names ApplicationSubcodes as the
' holding collection.
Imports CALNENIX.API.Core
Imports CALNENIX
Imports CALNENIX.API.ApplicationInfo
Imports System.ComponentModel

Namespace ApplicationInfo

  <Serializable, Description("Application Subcode")> _
  Public Class ApplicationSubcode
    Inherits BusinessObject
    Implements IApplicationSubcode

    ''' <summary>
    ''' These two fields sit directly on the instance rather than going through Setter, so the image
    ''' bytes and the changed flag are not among the keyed values that the other properties use.
    ''' </summary>
    Friend _ProductOptionImageBytes() As Byte
    Friend _IsProductOptionImageChanged As Boolean
    ''' <summary>
    ''' The three captions start as String.Empty and have no public setter, so readers get an empty
    ''' string rather than Nothing until Friend code in the assembly assigns them.
    ''' </summary>
    Friend _SubCodeOption1Caption As String = String.Empty
    Friend _SubCodeOption2Caption As String = String.Empty
    Friend _SubCodeOption3Caption As String = String.Empty

    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to a container without any data row
    ''' behind it.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)

      MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Binds the new object to both a container and an existing DataRow.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' The runtime uses this constructor when it deserializes an instance of this Serializable
    ''' class; both arguments go unchanged to the matching base constructor.
    ''' </summary>
    Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports ApplicationSubcodes as the collection type that holds objects of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        Return GetType(ApplicationSubcodes)
      End Get
    End Property


    ''' <summary>
    ''' The key string passed to Getter and Setter is what ties each property to its stored value,
    ''' and the same names appear in the PropertyDescriptors sort list, so renaming a property means
    ''' updating its key strings and that list together.
    ''' </summary>
    Public Overridable Property Subsystem() As String Implements IApplicationSubcode.Subsystem
      Get
        Return CType(Getter("Subsystem"), String)
      End Get
      Set
        Setter("Subsystem", Value)
      End Set
    End Property

    Public Overridable Property Type() As String Implements IApplicationSubcode.Type
      Get
        Return CType(Getter("Type"), String)
      End Get
      Set
        Setter("Type", Value)
      End Set
    End Property

    Public Overridable Property ScreenRestriction() As String Implements IApplicationSubcode.ScreenRestriction
      Get
        Return CType(Getter("ScreenRestriction"), String)
      End Get
      Set
        Setter("ScreenRestriction", Value)
      End Set
    End Property

    Public Overridable Property Description() As String Implements IApplicationSubcode.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set
        Setter("Description", Value)
      End Set
    End Property

    ''' <summary>
    ''' CType turns the stored value into Boolean; if Getter returns Nothing, CType yields False
    ''' rather than throwing.
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements IApplicationSubcode.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set
        Setter("ActiveFlag", Value)
      End Set
    End Property

    Public Overridable Property StatusChangeDate() As DateTime Implements IApplicationSubcode.StatusChangeDate
      Get
        Return CType(Getter("StatusChangeDate"), Date)
      End Get
      Set
        Setter("StatusChangeDate", Value)
      End Set
    End Property

    Public Overridable Property Option1() As String Implements IApplicationSubcode.Option1
      Get
        Return CType(Getter("Option1"), String)
      End Get
      Set
        Setter("Option1", Value)
      End Set
    End Property

    Public Overridable Property Option2() As String Implements IApplicationSubcode.Option2
      Get
        Return CType(Getter("Option2"), String)
      End Get
      Set
        Setter("Option2", Value)
      End Set
    End Property

    Public Overridable Property Option3() As String Implements IApplicationSubcode.Option3
      Get
        Return CType(Getter("Option3"), String)
      End Get
      Set
        Setter("Option3", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit values AddedBy through ConcurrencyId have no setter here, so callers of this class
    ''' can read them but cannot assign them through it.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationSubcode.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IApplicationSubcode.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationSubcode.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IApplicationSubcode.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationSubcode.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property Code() As String Implements IApplicationSubcode.Code
      Get
        Return CType(Getter("Code"), String)
      End Get
      Set
        Setter("Code", Value)
      End Set
    End Property

    Public Overridable Property Subcode() As String Implements IApplicationSubcode.Subcode
      Get
        Return CType(Getter("Subcode"), String)
      End Get
      Set
        Setter("Subcode", Value)
      End Set
    End Property

    ''' <summary>
    ''' ApplicationType and ApplicationCode are read-only and cast the stored value to their
    ''' interface type, so a stored value that does not implement that interface raises
    ''' InvalidCastException at the cast.
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationType() As IApplicationType Implements IApplicationSubcode.ApplicationType
      Get
        Return CType(Getter("ApplicationType"), IApplicationType)
      End Get
    End Property

    Public Overridable ReadOnly Property ApplicationCode() As IApplicationCode Implements IApplicationSubcode.ApplicationCode
      Get
        Return CType(Getter("ApplicationCode"), IApplicationCode)
      End Get
    End Property

    Public Overridable Property AccessPointCode() As String Implements IApplicationSubcode.AccessPointCode
      Get
        Return CType(Getter("AccessPointCode"), String)
      End Get
      Set
        Setter("AccessPointCode", Value)
      End Set
    End Property

    Public Overridable Property AvailableToWebFlag() As Boolean Implements IApplicationSubcode.AvailableToWebFlag
      Get
        Return CType(Getter("AvailableToWebFlag"), Boolean)
      End Get
      Set
        Setter("AvailableToWebFlag", Value)
      End Set
    End Property

    Public Overridable Property UserInstruction() As String Implements IApplicationSubcode.UserInstruction
      Get
        Return CType(Getter("UserInstruction"), String)
      End Get
      Set
        Setter("UserInstruction", Value)
      End Set
    End Property

    Public Overridable Property DisplayOrder() As Integer Implements IApplicationSubcode.DisplayOrder
      Get
        Return CType(Getter("DisplayOrder"), Integer)
      End Get
      Set
        Setter("DisplayOrder", Value)
      End Set
    End Property

    ''' <summary>
    ''' The setter stores the array reference exactly as given and leaves
    ''' IsProductOptionImageChanged untouched; the bytes and the flag are set independently of each
    ''' other.
    ''' </summary>
    Public Overridable Property ProductOptionImageBytes() As Byte() Implements IApplicationSubcode.ProductOptionImageBytes
      Get
        Return _ProductOptionImageBytes
      End Get
      Set
        _ProductOptionImageBytes = Value
      End Set
    End Property

    Public Overridable Property IsProductOptionImageChanged() As Boolean Implements IApplicationSubcode.IsProductOptionImageChanged
      Get
        Return _IsProductOptionImageChanged
      End Get
      Set
        _IsProductOptionImageChanged = Value
      End Set
    End Property

    Public Overridable ReadOnly Property SubCodeOption1Caption() As String Implements IApplicationSubcode.SubCodeOption1Caption
      Get
        Return _SubCodeOption1Caption
      End Get
    End Property

    Public Overridable ReadOnly Property SubCodeOption2Caption() As String Implements IApplicationSubcode.SubCodeOption2Caption
      Get
        Return _SubCodeOption2Caption
      End Get
    End Property

    Public Overridable ReadOnly Property SubCodeOption3Caption() As String Implements IApplicationSubcode.SubCodeOption3Caption
      Get
        Return _SubCodeOption3Caption
      End Get
    End Property

    Public Overridable Property AutoPopulateFlag() As Boolean Implements IApplicationSubcode.AutoPopulateFlag
      Get
        Return CType(Getter("AutoPopulateFlag"), Boolean)
      End Get
      Set
        Setter("AutoPopulateFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' SetProductOptionImage, ClearProductOptionImage and LoadProductOptionImageBytes all throw
    ''' NotImplementedException here; each is Overridable, so it runs without an exception only when
    ''' a subclass overrides it.
    ''' </summary>
    Public Overridable Function SetProductOptionImage(ImagePath As System.String) As System.Boolean Implements IApplicationSubcode.SetProductOptionImage
      Throw New NotImplementedException(" SetProductOptionImage is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ClearProductOptionImage() As System.Boolean Implements IApplicationSubcode.ClearProductOptionImage
      Throw New NotImplementedException(" ClearProductOptionImage is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub LoadProductOptionImageBytes() Implements IApplicationSubcode.LoadProductOptionImageBytes
      Throw New NotImplementedException(" LoadProductOptionImageBytes is not implemeted in the generated layer.  Please use the base layer method.")

    End Sub
    ''' <summary>
    ''' Builds the bindable property list for IApplicationSubcode in a fixed display order; being
    ''' Shared, it needs no instance.
    ''' </summary>
    Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Descriptors As PropertyDescriptorCollection
      Dim Attributes(0) As Attribute
      ' Sorts(20) declares 21 slots, indexes 0 through 20, one for each name filled in below;
      ' adding a name to the order means raising this bound as well.
      Dim Sorts(20) As String 'set it to the properties of the type


      Sorts(0) = "Subsystem"
      Sorts(1) = "Type"
      Sorts(2) = "ScreenRestriction"
      Sorts(3) = "Description"
      Sorts(4) = "ActiveFlag"
      Sorts(5) = "StatusChangeDate"
      Sorts(6) = "Option1"
      Sorts(7) = "Option2"
      Sorts(8) = "Option3"
      Sorts(9) = "AddedBy"
      Sorts(10) = "AddedOn"
      Sorts(11) = "ChangedBy"
      Sorts(12) = "ChangedOn"
      Sorts(13) = "ConcurrencyId"
      Sorts(14) = "Code"
      Sorts(15) = "Subcode"
      Sorts(16) = "AccessPointCode"
      Sorts(17) = "AvailableToWebFlag"
      Sorts(18) = "UserInstruction"
      Sorts(19) = "DisplayOrder"
      Sorts(20) = "AutoPopulateFlag"

      ' This single-element attribute array holds BindableAttribute(True) and is passed to
      ' App.TypeCache.GetProperties together with the concrete type that App maps from
      ' IApplicationSubcode.
      Attributes(0) = New BindableAttribute(True)

      Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationSubcode)), Attributes)

      ' PropertyDescriptorCollection.Sort puts descriptors named in Sorts first, in array order,
      ' so Subsystem comes before Type and AutoPopulateFlag is last among the listed names; any
      ' other descriptor in the collection, such as ProductOptionImageBytes if present, follows in
      ' the default alphabetical order.
      Return Descriptors.Sort(Sorts)
    End Function

  End Class

End Namespace
