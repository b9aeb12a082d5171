' Holds one meeting requirement inventory record as a serializable business object whose stored
' values live in the BusinessObject base and are read and written by field name through Getter and
' Setter. Each coded field (requirement, subcode, status, currency) appears both as an ICode
' property and as a String twin that shares the same stored field. Audit fields, ConcurrencyId and
' the related product, vendor and actuals objects have no setters here. AvailableQuantity and
' VendorLabelName come from assembly-visible fields instead of the base store. The shared
' PropertyDescriptors function gives data-binding code a fixed property order.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo

Namespace MeetingInfo
''' <summary>
''' Meeting Requirement Inventory
''' </summary>
<System.Serializable()>
<System.ComponentModel.Description("Meeting Requirement Inventory")>
Public Class MeetingRequirementInventory
	Inherits BusinessObject
	Implements IMeetingRequirementInventory

    ''' <summary>
    ''' Declared Friend so other code in the assembly can assign it. This class never writes it, so
    ''' AvailableQuantity reads 0 until something does. Its value sits outside the Getter/Setter
    ''' store.
    ''' </summary>
    Friend _AvailableQuantity As Long
    ''' <summary>
    ''' Starts as String.Empty, so VendorLabelName returns an empty string rather than Nothing
    ''' unless code in the assembly assigns Nothing.
    ''' </summary>
    Friend _VendorLabelName As String = String.Empty

#Region "Public Constructors"

    ''' <summary>
    ''' All initialisation is left to the base class.
    ''' </summary>
    Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Attaches the object to a collection with no backing DataRow, because Nothing is passed for
	''' the row.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

    ''' <summary>
    ''' Hands both the owning collection and an existing DataRow unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
	
	''' <summary>
	''' Builds the object from a schema instead of from a container.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute. The base restores
    ''' state from info and context.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region
	
	' Gets the tyep of object contained in the collection
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			' Names MeetingRequirementInventories as the collection type that holds this object.
			Return GetType(MeetingRequirementInventories)
		End Get
	End Property

    ''' <summary>
    ''' Unique identifier of the Meeting Requirement Inventory.
    ''' </summary>
    Public Overridable Property MeetingRequirementInventoryId As Long Implements IMeetingRequirementInventory.MeetingRequirementInventoryId
		Get
            ' The field name is a plain string, so a misspelt name is not caught at compile time.
            ' The getter and the setter below must use identical text, and the same pattern holds
            ' for every Getter-backed property in this class.
            Return Me.Getter("MeetingRequirementInventoryId")
		End Get
		Set(ByVal Value As Long)
			' Writes under the same field name the getter reads, so a value set here is the one
			' read back.
			Me.Setter("MeetingRequirementInventoryId", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Product Id
    ''' </summary>
    Public Overridable Property ProductId As Long Implements IMeetingRequirementInventory.ProductId
		Get
            Return Me.Getter("ProductId")
		End Get
		Set(ByVal Value As Long)
			Me.Setter("ProductId", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Type code of the requirement
    ''' </summary>
    Public Overridable Property RequirementCode As ICode Implements IMeetingRequirementInventory.RequirementCode
		Get
            Return Me.Getter("RequirementCode")
		End Get
		Set(ByVal Value As ICode)
			Me.Setter("RequirementCode", value)
		End Set
	End Property

    Public Property RequirementCodeString As String Implements IMeetingRequirementInventory.RequirementCodeString
        Get
            ' Reads the same RequirementCode field with True as the second argument and returns
            ' the result as a String. This twin therefore shares storage with RequirementCode and
            ' has no field of its own.
            Return Me.Getter("RequirementCode", True)
        End Get
        Set(Value As String)
            ' Looks the text up through the List of the current RequirementCode, converts the
            ' match with ToCodeObject, and assigns it through the ICode property so it reaches the
            ' same Setter. Because List is reached through the current value, a RequirementCode of
            ' Nothing makes this throw a NullReferenceException.
            Me.RequirementCode = Me.RequirementCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Subcode of the requirement.  If not specified, then defualts to TBD
    ''' </summary>
    Public Overridable Property RequirementSubcode As ICode Implements IMeetingRequirementInventory.RequirementSubcode
		Get
            Return Me.Getter("RequirementSubcode")
		End Get
		Set(ByVal Value As ICode)
			Me.Setter("RequirementSubcode", value)
		End Set
	End Property

    Public Property RequirementSubcodeString As String Implements IMeetingRequirementInventory.RequirementSubcodeString
        Get
            Return Me.Getter("RequirementSubcode", True)
        End Get
        Set(Value As String)
            ' Uses the same lookup as RequirementCodeString but through the current subcode's
            ' list, so RequirementSubcode must already hold a code object.
            Me.RequirementSubcode = Me.RequirementSubcode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Vendor standardized parent customer code.
    ''' </summary>
    Public Overridable Property VendorMasterCustomer As String Implements IMeetingRequirementInventory.VendorMasterCustomer
		Get
            Return Me.Getter("VendorMasterCustomer")
		End Get
		Set(ByVal Value As String)
			Me.Setter("VendorMasterCustomer", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Vendor sub customer required for standardization Example: 00 represents North America
    ''' </summary>
    Public Overridable Property VendorSubCustomer As Integer Implements IMeetingRequirementInventory.VendorSubCustomer
		Get
            Return Me.Getter("VendorSubCustomer")
		End Get
		Set(ByVal Value As Integer)
			Me.Setter("VendorSubCustomer", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Required start date for the booked quantity, i.e. the load in date
    ''' </summary>
    Public Overridable Property RequiredStartDate As Date Implements IMeetingRequirementInventory.RequiredStartDate
		Get
            Return Me.Getter("RequiredStartDate")
		End Get
		Set(ByVal Value As Date)
			Me.Setter("RequiredStartDate", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Required end date for the booked quantity, i.e. the load out date
    ''' </summary>
    Public Overridable Property RequiredEndDate As Date Implements IMeetingRequirementInventory.RequiredEndDate
		Get
            Return Me.Getter("RequiredEndDate")
		End Get
		Set(ByVal Value As Date)
			Me.Setter("RequiredEndDate", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Quantity requested
    ''' </summary>
    Public Overridable Property RequiredQuantity As Long Implements IMeetingRequirementInventory.RequiredQuantity
		Get
            Return Me.Getter("RequiredQuantity")
		End Get
		Set(ByVal Value As Long)
			Me.Setter("RequiredQuantity", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Should inventory be enforced? If so only so many can be checked out at a time.
    ''' </summary>
    Public Overridable Property EnforceInventoryFlag As Boolean Implements IMeetingRequirementInventory.EnforceInventoryFlag
		Get
            Return Me.Getter("EnforceInventoryFlag")
		End Get
		Set(ByVal Value As Boolean)
			Me.Setter("EnforceInventoryFlag", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Meeting Requirement Cost
    ''' </summary>
    Public Overridable Property Cost As Decimal Implements IMeetingRequirementInventory.Cost
		Get
            Return Me.Getter("Cost")
		End Get
		Set(ByVal Value As Decimal)
			Me.Setter("Cost", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Meeting Requirement Status Code
    ''' </summary>
    Public Overridable Property RequirementStatusCode As ICode Implements IMeetingRequirementInventory.RequirementStatusCode
		Get
            Return Me.Getter("RequirementStatusCode")
		End Get
		Set(ByVal Value As ICode)
			Me.Setter("RequirementStatusCode", value)
		End Set
	End Property

    Public Property RequirementStatusCodeString As String Implements IMeetingRequirementInventory.RequirementStatusCodeString
        Get
            Return Me.Getter("RequirementStatusCode", True)
        End Get
        Set(Value As String)
            ' Resolves status text through the list of the current RequirementStatusCode, which
            ' must not be Nothing when this runs.
            Me.RequirementStatusCode = Me.RequirementStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Comments
    ''' </summary>
    Public Overridable Property Comments As String Implements IMeetingRequirementInventory.Comments
		Get
            Return Me.Getter("Comments")
		End Get
		Set(ByVal Value As String)
			Me.Setter("Comments", value)
		End Set
	End Property
	
    ''' <summary>
    ''' Added By
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IMeetingRequirementInventory.AddedBy
		Get
            ' Has no setter, so AddedBy and the audit fields after it can be read but not changed
            ' through this class or its interface.
            Return Me.Getter("AddedBy")
		End Get
	End Property
	
    ''' <summary>
    ''' Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IMeetingRequirementInventory.AddedOn
		Get
            Return Me.Getter("AddedOn")
		End Get
	End Property
	
    ''' <summary>
    ''' Changed By
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IMeetingRequirementInventory.ChangedBy
		Get
            Return Me.Getter("ChangedBy")
		End Get
	End Property
	
    ''' <summary>
    ''' Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements IMeetingRequirementInventory.ChangedOn
		Get
            Return Me.Getter("ChangedOn")
		End Get
	End Property
	
    ''' <summary>
    ''' ConcurrencyId
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IMeetingRequirementInventory.ConcurrencyId
		Get
            ' Exposed without a setter, so callers cannot alter the concurrency value through this
            ' property.
            Return Me.Getter("ConcurrencyId")
		End Get
	End Property

    ''' <summary>
    ''' Product Info
    ''' </summary>
    Public Overridable ReadOnly Property ProductInfo As IProduct Implements IMeetingRequirementInventory.ProductInfo
        Get
            ' Fetched by name through Getter like the stored fields, but it is read-only and
            ' absent from the Names list in PropertyDescriptors.
            Return Me.Getter("ProductInfo")
        End Get
    End Property

    ''' <summary>
    ''' Vendor Info
    ''' </summary>
    Public Overridable ReadOnly Property VendorInfo As ICustomer Implements IMeetingRequirementInventory.VendorInfo
        Get
            Return Me.Getter("VendorInfo")
        End Get
    End Property

    ''' <summary>
    ''' Available Quantity
    ''' </summary>
    Public Overridable ReadOnly Property AvailableQuantity As Long Implements IMeetingRequirementInventory.AvailableQuantity
        Get
            ' Returns the Friend field directly instead of calling Getter, so values passed to
            ' Setter never change it.
            Return _AvailableQuantity
        End Get
    End Property

    ''' <summary>
    ''' Vendor Label Name
    ''' </summary>
    Public Overridable ReadOnly Property VendorLabelName As String Implements IMeetingRequirementInventory.VendorLabelName
        Get
            Return _VendorLabelName
        End Get
    End Property

    ''' <summary>
    ''' Meeting Requirement Actuals
    ''' </summary>
    Public Overridable ReadOnly Property MeetingRequirementActuals As IMeetingRequirementActuals Implements IMeetingRequirementInventory.MeetingRequirementActuals
        Get
            ' Fetched through Getter by name like the other related objects, and it has no setter.
            Return Me.Getter("MeetingRequirementActuals")
        End Get
    End Property

    ''' <summary>
    ''' Currency Code
    ''' </summary>
    Public Overridable Property CurrencyCode As ICode Implements IMeetingRequirementInventory.CurrencyCode
        Get
            Return Me.Getter("CurrencyCode")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("CurrencyCode", Value)
        End Set
    End Property

    Public Property CurrencyCodeString As String Implements IMeetingRequirementInventory.CurrencyCodeString
        Get
            Return Me.Getter("CurrencyCode", True)
        End Get
        Set(Value As String)
            ' Resolves currency text through the list of the current CurrencyCode, so CurrencyCode
            ' must hold a code object before this setter runs.
            Me.CurrencyCode = Me.CurrencyCode.List(Value).ToCodeObject
        End Set
    End Property
	
	''' <summary>
	''' Builds the property descriptors of the API type mapped to IMeetingRequirementInventory,
	''' ordered for binding. It is shared, so it needs no instance.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Explicilty construct a list of properties to enforce the order
		Dim Names() As String = {"MeetingRequirementInventoryId", "ProductId", "RequirementCode", "RequirementSubcode", "VendorMasterCustomer", "VendorSubCustomer", "RequiredStartDate", "RequiredEndDate", "RequiredQuantity", "EnforceInventoryFlag", "Cost", "RequirementStatusCode", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CurrencyCode"}

        ' This one-element attribute array is passed to TypeCache.GetProperties as its attribute
        ' argument.
        Dim Attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
        ' Resolves the type from the interface through App instead of using this class's own type.
        Dim ThisType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementInventory))
        Dim Properties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(ThisType, Attributes)

        ' PropertyDescriptorCollection.Sort puts the listed names first, in the order of Names,
        ' and then sorts the remaining descriptors alphabetically. Listed names with no matching
        ' descriptor are skipped. For example, if AvailableQuantity and ProductInfo are returned,
        ' both follow CurrencyCode, with AvailableQuantity first.
        Return Properties.Sort(Names)

    End Function
End Class
End Namespace
