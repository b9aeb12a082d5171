' Represents one application code record as a business object whose column-style values are read
' and written through the base class Getter and Setter, keyed by property name. Other values are
' held in Friend fields that code elsewhere in the assembly fills: the subcode count, the
' special-security flag, the six option captions and the address detail structures. The
' constructors hand the container, row, schema or serialization data straight to the base class,
' which decides how the values are stored. PropertyDescriptors gives binding code an ordered list
' of property descriptors, and the two resource methods always throw.
Option Explicit On
Option Strict On

Namespace ApplicationInfo
<System.Serializable()> _
<System.ComponentModel.Description("Application Code")> _
Public Class ApplicationCode
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationCode

	''' <summary>
	''' Backs NumberOfSubcodes; no constructor sets it, so it reads 0 until code in the assembly
	''' assigns it.
	''' </summary>
	Friend _NumberOfSubcodes As Integer
	''' <summary>
	''' Backs CanHaveSpecialSecurity and stays False unless code in the assembly sets it.
	''' </summary>
	Friend _CanHaveSpecialSecurity As Boolean
	''' <summary>
	''' Kept only in this field, not in the Getter/Setter store, so the property using it bypasses
	''' whatever Setter does on assignment.
	''' </summary>
	Friend _CustomerAddressDetailStructures As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures

	''' <summary>
	''' Creates an instance with no container, row or schema; everything is left to the base default
	''' constructor.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Attaches the object to its owning collection with a Nothing row, leaving the base class to
	''' handle an object that has no data row yet.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Wraps an existing DataRow so the Getter and Setter calls below work against that row's data.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container or row.
    ''' </summary>
    Public Sub New(Schema as Core.ISchema)
        MyBase.New(Schema)
    End Sub

	''' <summary>
	''' Deserialization constructor that goes with the Serializable attribute; the base class
	''' restores the state, and the Friend fields here get only their declared initial values.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Names the generated ApplicationCodes collection type as the container type for this object.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationCodes)
		End Get
	End Property

    Public Overridable Property Type As String Implements API.ApplicationInfo.IApplicationCode.Type
		Get
			' DirectCast does no conversion, so the value Getter returns must already be a String
			' or Nothing; any other runtime type throws InvalidCastException.
			Return DirectCast(Getter("Type"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Type", Value)
		End Set
	End Property
    
    Public Overridable Property Description As String Implements API.ApplicationInfo.IApplicationCode.Description
		Get
			Return DirectCast(Getter("Description"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Description", Value)
		End Set
	End Property
    
    Public Overridable Property SystemFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.SystemFlag
		Get
			' The stored value must be a boxed Boolean; a numeric flag such as a boxed Integer 1
			' fails the DirectCast instead of becoming True.
			Return DirectCast(Getter("SystemFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SystemFlag", Value)
		End Set
	End Property
    
    Public Overridable Property DisplayOrder As Integer Implements API.ApplicationInfo.IApplicationCode.DisplayOrder
		Get
			Return DirectCast(Getter("DisplayOrder"),Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("DisplayOrder", Value)
		End Set
	End Property
    
    Public Overridable Property ScreenRestriction As String Implements API.ApplicationInfo.IApplicationCode.ScreenRestriction
		Get
			Return DirectCast(Getter("ScreenRestriction"),String)
		End Get
		Set(ByVal Value As String)
			Setter("ScreenRestriction", Value)
		End Set
	End Property
    
    Public Overridable Property ActiveFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.ActiveFlag
		Get
			Return DirectCast(Getter("ActiveFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("ActiveFlag", Value)
		End Set
	End Property
    
    Public Overridable Property StatusChangeDate As Date Implements API.ApplicationInfo.IApplicationCode.StatusChangeDate
		Get
			' Needs a boxed Date from Getter; a date held as text would not convert here.
			Return DirectCast(Getter("StatusChangeDate"),Date)
		End Get
		Set(ByVal Value As Date)
			Setter("StatusChangeDate", Value)
		End Set
	End Property
    
    Public Overridable Property AutoPopulateFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.AutoPopulateFlag
		Get
			Return DirectCast(Getter("AutoPopulateFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AutoPopulateFlag", Value)
		End Set
	End Property
    
    Public Overridable Property AvailableToWebFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.AvailableToWebFlag
		Get
			Return DirectCast(Getter("AvailableToWebFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("AvailableToWebFlag", Value)
		End Set
	End Property
    
    Public Overridable Property Option1 As String Implements API.ApplicationInfo.IApplicationCode.Option1
		Get
			Return DirectCast(Getter("Option1"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option1", Value)
		End Set
	End Property
    
    Public Overridable Property Option2 As String Implements API.ApplicationInfo.IApplicationCode.Option2
		Get
			Return DirectCast(Getter("Option2"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option2", Value)
		End Set
	End Property
    
    Public Overridable Property Option3 As String Implements API.ApplicationInfo.IApplicationCode.Option3
		Get
			Return DirectCast(Getter("Option3"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option3", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption1RequiredFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.SubcodeOption1RequiredFlag
		Get
			Return DirectCast(Getter("SubcodeOption1RequiredFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SubcodeOption1RequiredFlag", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption2RequiredFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.SubcodeOption2RequiredFlag
		Get
			Return DirectCast(Getter("SubcodeOption2RequiredFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SubcodeOption2RequiredFlag", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption3RequiredFlag As Boolean Implements API.ApplicationInfo.IApplicationCode.SubcodeOption3RequiredFlag
		Get
			Return DirectCast(Getter("SubcodeOption3RequiredFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Setter("SubcodeOption3RequiredFlag", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption1Caption As String Implements API.ApplicationInfo.IApplicationCode.SubcodeOption1Caption
		Get
			Return DirectCast(Getter("SubcodeOption1Caption"),String)
		End Get
		Set(ByVal Value As String)
			Setter("SubcodeOption1Caption", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption2Caption As String Implements API.ApplicationInfo.IApplicationCode.SubcodeOption2Caption
		Get
			Return DirectCast(Getter("SubcodeOption2Caption"),String)
		End Get
		Set(ByVal Value As String)
			Setter("SubcodeOption2Caption", Value)
		End Set
	End Property
    
    Public Overridable Property SubcodeOption3Caption As String Implements API.ApplicationInfo.IApplicationCode.SubcodeOption3Caption
		Get
			Return DirectCast(Getter("SubcodeOption3Caption"),String)
		End Get
		Set(ByVal Value As String)
			Setter("SubcodeOption3Caption", Value)
		End Set
	End Property
    
    ''' <summary>
    ''' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setter here, so their
    ''' values can only come in through the Getter store.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.ApplicationInfo.IApplicationCode.AddedBy
		Get
			Return DirectCast(Getter("AddedBy"),String)
		End Get
	End Property
    
    Public Overridable ReadOnly Property AddedOn As Date Implements API.ApplicationInfo.IApplicationCode.AddedOn
		Get
			Return DirectCast(Getter("AddedOn"),Date)
		End Get
	End Property
    
    Public Overridable ReadOnly Property ChangedBy As String Implements API.ApplicationInfo.IApplicationCode.ChangedBy
		Get
			Return DirectCast(Getter("ChangedBy"),String)
		End Get
	End Property
    
    Public Overridable ReadOnly Property ChangedOn As Date Implements API.ApplicationInfo.IApplicationCode.ChangedOn
		Get
			Return DirectCast(Getter("ChangedOn"),Date)
		End Get
	End Property
    
    ''' <summary>
    ''' DirectCast to Long needs a boxed Long; a boxed Integer with the same value, such as 5,
    ''' throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.ApplicationInfo.IApplicationCode.ConcurrencyId
		Get
			Return DirectCast(Getter("ConcurrencyId"),Long)
		End Get
	End Property
    
    ''' <summary>
    ''' Read-only child collection of subcodes, fetched through Getter under the key "Subcodes" and
    ''' cast to the subcodes interface.
    ''' </summary>
    Public Overridable ReadOnly Property Subcodes As CALNENIX.API.ApplicationInfo.IApplicationSubcodes Implements API.ApplicationInfo.IApplicationCode.Subcodes
		Get
			Return DirectCast(Getter("Subcodes"),CALNENIX.API.ApplicationInfo.IApplicationSubcodes)
		End Get
	End Property
    
    Public Overridable Property  Option4 As String Implements API.ApplicationInfo.IApplicationCode.Option4
		Get
			Return DirectCast(Getter("Option4"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option4", Value)
		End Set
	End Property
    
    Public Overridable ReadOnly Property Securities As CALNENIX.API.ApplicationInfo.IApplicationCodeSecurities Implements API.ApplicationInfo.IApplicationCode.Securities
		Get
			Return DirectCast(Getter("Securities"),CALNENIX.API.ApplicationInfo.IApplicationCodeSecurities)
		End Get
	End Property
    
    Public Overridable Property Subsystem As CALNENIX.API.Core.ICode Implements API.ApplicationInfo.IApplicationCode.Subsystem
		Get
			Return DirectCast(Getter("Subsystem"),CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("Subsystem", Value)
		End Set
    End Property
    ''' <summary>
    ''' String view of Subsystem: it reads the same "Subsystem" key but passes True as a second
    ''' argument to Getter and casts the result to String.
    ''' </summary>
    Public Property SubsystemString As string Implements API.ApplicationInfo.IApplicationCode.SubsystemString
        Get
            Return DirectCast(Getter("Subsystem",True),String)
        End Get
        Set(Value As string)
            ' Reads the current Subsystem, looks Value up in its List and assigns the ToCodeObject
            ' result back through the Subsystem setter. Subsystem must already be non-Nothing, or
            ' the List call throws NullReferenceException.
            Subsystem=Subsystem.List(Value).ToCodeObject
        End Set
    End Property
    
    ''' <summary>
    ''' Not part of IApplicationCode, so it can only be reached through this class or a derived one.
    ''' </summary>
    Public Overridable ReadOnly Property NumberOfSubcodes As Integer 
		Get
			Return _NumberOfSubcodes
		End Get
	End Property
    
    ''' <summary>
    ''' Code is the only property in this class carrying Bindable(True).
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property Code As String Implements API.ApplicationInfo.IApplicationCode.Code
		Get
			Return DirectCast(Getter("Code"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Code", Value)
		End Set
	End Property
    
    Public Overridable Property PrimarySubcode As String Implements API.ApplicationInfo.IApplicationCode.PrimarySubcode
		Get
			Return DirectCast(Getter("PrimarySubcode"),String)
		End Get
		Set(ByVal Value As String)
			Setter("PrimarySubcode", Value)
		End Set
	End Property
    
    Public Overridable ReadOnly Property ApplicationType As CALNENIX.API.ApplicationInfo.IApplicationType Implements API.ApplicationInfo.IApplicationCode.ApplicationType
		Get
			Return DirectCast(Getter("ApplicationType"),CALNENIX.API.ApplicationInfo.IApplicationType)
		End Get
	End Property
    
    ''' <summary>
    ''' The caption properties return Friend fields initialised to String.Empty, so they never
    ''' return Nothing unless code in the assembly assigns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property Option1Caption As String Implements API.ApplicationInfo.IApplicationCode.Option1Caption
		Get
			Return _Option1Caption
		End Get
	End Property
    Friend _Option1Caption As String = String.Empty
    
    Public Overridable ReadOnly Property Option2Caption As String Implements API.ApplicationInfo.IApplicationCode.Option2Caption
		Get
			Return _Option2Caption
		End Get
	End Property
    Friend _Option2Caption As String = String.Empty
    
    Public Overridable ReadOnly Property Option3Caption As String Implements API.ApplicationInfo.IApplicationCode.Option3Caption
		Get
			Return _Option3Caption
		End Get
	End Property
    Friend _Option3Caption As String = String.Empty
    
    Public Overridable ReadOnly Property Option4Caption As String Implements API.ApplicationInfo.IApplicationCode.Option4Caption
		Get
			Return _Option4Caption
		End Get
	End Property
    Friend _Option4Caption As String = String.Empty
    
    ''' <summary>
    ''' Exposes the Friend flag set elsewhere in the assembly; nothing in this class ever changes
    ''' it.
    ''' </summary>
    Public Overridable ReadOnly Property CanHaveSpecialSecurity As Boolean Implements API.ApplicationInfo.IApplicationCode.CanHaveSpecialSecurity
		Get
			Return _CanHaveSpecialSecurity
		End Get
	End Property
    
    Public Overridable ReadOnly Property Option5Caption As String Implements API.ApplicationInfo.IApplicationCode.Option5Caption
		Get
			Return _Option5Caption
		End Get
	End Property
    Friend _Option5Caption As String = String.Empty
    
    Public Overridable ReadOnly Property Option6Caption As String Implements API.ApplicationInfo.IApplicationCode.Option6Caption
		Get
			Return _Option6Caption
		End Get
	End Property
    Friend _Option6Caption As String = String.Empty
    
    ''' <summary>
    ''' Unlike the Getter-based properties, get and set go straight to the Friend field, so the
    ''' value is not part of the row data.
    ''' </summary>
    Public Overridable Property CustomerAddressDetailStructures As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures Implements API.ApplicationInfo.IApplicationCode.CustomerAddressDetailStructures
		Get
			Return _CustomerAddressDetailStructures
		End Get
		Set(ByVal Value As CALNENIX.API.CustomerInfo.ICustomerAddressDetailStructures)
            _CustomerAddressDetailStructures =value
		End Set
	End Property
    
    Public Overridable Property Option5 As String Implements API.ApplicationInfo.IApplicationCode.Option5
		Get
			Return DirectCast(Getter("Option5"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option5", Value)
		End Set
	End Property
    
    Public Overridable Property Option6 As String Implements API.ApplicationInfo.IApplicationCode.Option6
		Get
			Return DirectCast(Getter("Option6"),String)
		End Get
		Set(ByVal Value As String)
			Setter("Option6", Value)
		End Set
	End Property
    
    Public Overridable Property AccessPointCode As String Implements API.ApplicationInfo.IApplicationCode.AccessPointCode
		Get
			Return DirectCast(Getter("AccessPointCode"),String)
		End Get
		Set(ByVal Value As String)
			Setter("AccessPointCode", Value)
		End Set
	End Property
    
    Public Overridable Property UserInstruction As String Implements API.ApplicationInfo.IApplicationCode.UserInstruction
		Get
			Return DirectCast(Getter("UserInstruction"),String)
		End Get
		Set(ByVal Value As String)
			Setter("UserInstruction", Value)
		End Set
	End Property
    
    Public Overridable Property HelpText As String Implements API.ApplicationInfo.IApplicationCode.HelpText
		Get
			Return DirectCast(Getter("HelpText"),String)
		End Get
		Set(ByVal Value As String)
			Setter("HelpText", Value)
		End Set
	End Property
    
    ''' <summary>
    ''' Same Long rule as ConcurrencyId: Getter must return a boxed Long.
    ''' </summary>
    Public Overridable Property ResourceId As Long Implements API.ApplicationInfo.IApplicationCode.ResourceId
		Get
			Return DirectCast(Getter("ResourceId"),Long)
		End Get
		Set(ByVal Value As Long)
			Setter("ResourceId", Value)
		End Set
	End Property
    
    ''' <summary>
    ''' Read-only resource details, fetched through Getter and cast to the resource interface.
    ''' </summary>
    Public Overridable ReadOnly Property ResourceInfo As CALNENIX.API.ApplicationInfo.IApplicationResource Implements API.ApplicationInfo.IApplicationCode.ResourceInfo
		Get
			Return DirectCast(Getter("ResourceInfo"),CALNENIX.API.ApplicationInfo.IApplicationResource)
		End Get
	End Property
    
    ''' <summary>
    ''' Always throws NotImplementedException; a working version has to come from a derived class
    ''' overriding this method.
    ''' </summary>
    public Overridable Sub AddResource(FilePath As String) Implements API.ApplicationInfo.IApplicationCode.AddResource
        Throw New System.NotImplementedException(" AddResource is not implemeted in the generated layer.  Please use the base layer method.") 
    End Sub
    ''' <summary>
    ''' Always throws, like AddResource, unless a derived class overrides it.
    ''' </summary>
    public Overridable Sub DeleteResource() Implements API.ApplicationInfo.IApplicationCode.DeleteResource
        Throw New System.NotImplementedException(" DeleteResource is not implemeted in the generated layer.  Please use the base layer method.") 
    End Sub

''' <summary>
''' Shared helper that builds the descriptor list binding code can use for this type, with no
''' instance needed.
''' </summary>
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Attributes(0) declares an array with upper bound 0, so it holds exactly one element.
		Dim Attributes(0) As System.Attribute
		Dim HideAttribute As New System.ComponentModel.BindableAttribute(True)
		' Length - 1 is 0 here, so this fills the only slot with the BindableAttribute(True).
		Attributes(Attributes.Length - 1) = HideAttribute
		' Finds the API type registered for IApplicationCode and asks the type cache for its
		' properties, passing the one-element attribute array as the filter.
		Dim baseDescriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationCode)), Attributes)
		' 33 names giving the display order. Subcodes, Securities, SubsystemString,
		' ApplicationType, ResourceInfo, the caption properties, CanHaveSpecialSecurity,
		' NumberOfSubcodes and CustomerAddressDetailStructures are not listed.
		Dim allowedProperties() As String = {"Type","Description","SystemFlag","DisplayOrder","ScreenRestriction","ActiveFlag","StatusChangeDate","AutoPopulateFlag","AvailableToWebFlag","Option1","Option2","Option3","SubcodeOption1RequiredFlag","SubcodeOption2RequiredFlag","SubcodeOption3RequiredFlag","SubcodeOption1Caption","SubcodeOption2Caption","SubcodeOption3Caption","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","Option4","Subsystem","Code","PrimarySubcode","Option5","Option6","AccessPointCode","UserInstruction","HelpText","ResourceId"}
		' PropertyDescriptorCollection.Sort with a name array returns a new collection and leaves
		' baseDescriptors unchanged. Listed names come first in array order, and names with no
		' matching descriptor are skipped. Any remaining descriptors follow, sorted by name, so
		' names missing from the array are moved to the end, not removed.
		Return baseDescriptors.Sort(allowedProperties)
		End Function

End Class
End Namespace
