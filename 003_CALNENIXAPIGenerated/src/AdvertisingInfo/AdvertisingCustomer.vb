' Exposes an advertising customer record as a bindable, serializable business object whose values
' live in the base class's storage rather than in fields of this class. Almost every property
' forwards to the inherited Getter or Setter, keyed by a string that matches the property name.
' The ICode properties each have a String companion that reads the code's text form and sets a
' value by looking it up in that code's own List. Related customers, advertisements and contracts
' are read-only and come through the same Getter. The shared PropertyDescriptors function gives
' data-binding code a fixed column order for the stored fields.
Imports System
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Shared

Namespace AdvertisingInfo

''' <summary>
''' The Serializable attribute and the (info, context) constructor below are the pair .NET
''' serialization needs to rebuild an instance. The Description text is the display name that tools
''' reading ComponentModel metadata show.
''' </summary>
<Serializable(), Description("Advertising Customer")> _
Public Class AdvertisingCustomer
	Inherits BusinessObject
	Implements IAdvertisingCustomer

#Region " Declarations "
	''' <summary>
	''' Unlike the other values, this one is held in a field of this class, not in base storage. It
	''' is Friend so other code in the same assembly can fill it, and it starts empty, so
	''' AddressLabel returns "" until something assigns it.
	''' </summary>
	Friend _AddressLabel As String = String.Empty
#End Region

#Region " Constructors "
	''' <summary>
	''' Parameterless form, needed for serialization and for generic creation through reflection.
	''' </summary>
	Public Sub New()
        MyBase.New()
    End Sub
	
	''' <summary>
	''' Creates an item owned by a collection, with no data row yet, by passing Nothing as the row.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
	
	''' <summary>
	''' Attaches the object to its owning collection and to an existing DataRow, so the property
	''' getters read values already loaded in that row.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container.
    ''' </summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub
	
	''' <summary>
	''' Deserialization constructor; all state is restored by the base class from info.
	''' </summary>
	Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Properties"
	''' <summary>
	''' Tells the framework which collection type holds these objects, so a new container for this
	''' type is an AdvertisingCustomers.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(AdvertisingCustomers)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.MasterCustomerId")> _
    Public Overridable Property MasterCustomerId() As String Implements IAdvertisingCustomer.MasterCustomerId
        Get
            ' CType on Getter's result: if the stored value is Nothing, a String property returns
            ' Nothing, an Integer property returns 0, a Boolean returns False and a Date returns
            ' Date.MinValue.
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(Value As String)
            Setter("MasterCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.SubCustomerId")> _
    Public Overridable Property SubCustomerId() As Integer Implements IAdvertisingCustomer.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(Value As Integer)
            Setter("SubCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AdvertiserClassCode")> _
    Public Overridable Property AdvertiserClassCode() As ICode Implements IAdvertisingCustomer.AdvertiserClassCode
        Get
            Return CType(Getter("AdvertiserClassCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AdvertiserClassCode", value)
        End Set
    End Property
	
	''' <summary>
	''' ListItemProperty links this string form to the List of the AdvertiserClassCode code object,
	''' which supplies its allowed values.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.AdvertiserClassCodeString"), ListItemProperty("AdvertiserClassCode","List")> _
    Public Property AdvertiserClassCodeString() As String Implements IAdvertisingCustomer.AdvertiserClassCodeString
        Get
            ' The extra True argument makes Getter return the code in string form, and the result
            ' is cast to String.
            Return CType(Getter("AdvertiserClassCode", True), String)
        End Get
        Set(Value As String)
            ' Looks up the given text in the current code object's List and stores the
            ' ToCodeObject result through the ICode property. If AdvertiserClassCode is Nothing,
            ' reading .List throws, so the code object must already exist. Because the assignment
            ' goes through the Overridable property, any override of AdvertiserClassCode also
            ' runs.
            Me.AdvertiserClassCode = (Me.AdvertiserClassCode.List.Item(value).ToCodeObject)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AdvertiserStatusCode")> _
    Public Overridable Property AdvertiserStatusCode() As ICode Implements IAdvertisingCustomer.AdvertiserStatusCode
        Get
            Return CType(Getter("AdvertiserStatusCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AdvertiserStatusCode", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AdvertiserStatusCodeString"), ListItemProperty("AdvertiserStatusCode","List")> _
    Public Property AdvertiserStatusCodeString() As String Implements IAdvertisingCustomer.AdvertiserStatusCodeString
        Get
            Return CType(Getter("AdvertiserStatusCode", True), String)
        End Get
        Set(Value As String)
            ' Works like AdvertiserClassCodeString: the existing status code object provides the
            ' List, and the matched item replaces it through the AdvertiserStatusCode property.
            Me.AdvertiserStatusCode = (Me.AdvertiserStatusCode.List.Item(value).ToCodeObject)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AdvertiserStatusDate")> _
    Public Overridable Property AdvertiserStatusDate() As Date Implements IAdvertisingCustomer.AdvertiserStatusDate
        Get
            Return CType(Getter("AdvertiserStatusDate"), Date)
        End Get
        Set(Value As Date)
            Setter("AdvertiserStatusDate", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.DirectoryName")> _
    Public Overridable Property DirectoryName() As String Implements IAdvertisingCustomer.DirectoryName
        Get
            Return CType(Getter("DirectoryName"), String)
        End Get
        Set(Value As String)
            Setter("DirectoryName", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.DirectoryDescription")> _
    Public Overridable Property DirectoryDescription() As String Implements IAdvertisingCustomer.DirectoryDescription
        Get
            Return CType(Getter("DirectoryDescription"), String)
        End Get
        Set(Value As String)
            Setter("DirectoryDescription", value)
        End Set
    End Property
	
	''' <summary>
	''' This id and PrimaryAgencySubCustomerId are stored separately from the PrimaryAgencyCustomer
	''' object further down; setting them does not change that property in this class.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencyMasterCustomerId")> _
    Public Overridable Property PrimaryAgencyMasterCustomerId() As String Implements IAdvertisingCustomer.PrimaryAgencyMasterCustomerId
        Get
            Return CType(Getter("PrimaryAgencyMasterCustomerId"), String)
        End Get
        Set(Value As String)
            Setter("PrimaryAgencyMasterCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencySubCustomerId")> _
    Public Overridable Property PrimaryAgencySubCustomerId() As Integer Implements IAdvertisingCustomer.PrimaryAgencySubCustomerId
        Get
            Return CType(Getter("PrimaryAgencySubCustomerId"), Integer)
        End Get
        Set(Value As Integer)
            Setter("PrimaryAgencySubCustomerId", value)
        End Set
    End Property
	
	''' <summary>
	''' Stored as a plain Boolean; a missing value reads back as False.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.GiveAgencyDiscountFlag")> _
    Public Overridable Property GiveAgencyDiscountFlag() As Boolean Implements IAdvertisingCustomer.GiveAgencyDiscountFlag
        Get
            Return CType(Getter("GiveAgencyDiscountFlag"), Boolean)
        End Get
        Set(Value As Boolean)
            Setter("GiveAgencyDiscountFlag", value)
        End Set
    End Property
	
	''' <summary>
	''' The audit values from AddedBy to ChangedOn have no setter, so callers can only read what
	''' base storage holds.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddedBy")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisingCustomer.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddedOn")> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements IAdvertisingCustomer.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.ChangedBy")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisingCustomer.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.ChangedOn")> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAdvertisingCustomer.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
	
	''' <summary>
	''' Read-only version number kept with the row; it is part of the PropertyDescriptors list but
	''' cannot be assigned here.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.ConcurrencyId")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisingCustomer.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.CustomerAddressId")> _
    Public Overridable Property CustomerAddressId() As Long Implements IAdvertisingCustomer.CustomerAddressId
        Get
            Return CType(Getter("CustomerAddressId"), Long)
        End Get
        Set(Value As Long)
            Setter("CustomerAddressId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddressTypeCode")> _
    Public Overridable Property AddressTypeCode() As ICode Implements IAdvertisingCustomer.AddressTypeCode
        Get
            Return CType(Getter("AddressTypeCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AddressTypeCode", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddressTypeCodeString"), ListItemProperty("AddressTypeCode","List")> _
    Public Property AddressTypeCodeString() As String Implements IAdvertisingCustomer.AddressTypeCodeString
        Get
            Return CType(Getter("AddressTypeCode", True), String)
        End Get
        Set(Value As String)
            ' Same lookup pattern as the other String companions, using the List of the current
            ' AddressTypeCode object.
            Me.AddressTypeCode = (Me.AddressTypeCode.List.Item(value).ToCodeObject)
        End Set
    End Property
	
	''' <summary>
	''' This and the related-object properties below have only a getter and a DataMember attribute;
	''' Getter supplies their instances by name.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.Advertisements")> _
    Public Overridable ReadOnly Property Advertisements() As IAdvertisements Implements IAdvertisingCustomer.Advertisements
        Get
            Return CType(Getter("Advertisements"), IAdvertisements)
        End Get
    End Property
	
	''' <summary>
	''' Gives the full customer object, while MasterCustomerId and SubCustomerId hold the key values
	''' as plain fields.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.Customer")> _
    Public Overridable ReadOnly Property Customer() As ICustomer Implements IAdvertisingCustomer.Customer
        Get
            Return CType(Getter("Customer"), ICustomer)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencyCustomer")> _
    Public Overridable ReadOnly Property PrimaryAgencyCustomer() As ICustomer Implements IAdvertisingCustomer.PrimaryAgencyCustomer
        Get
            Return CType(Getter("PrimaryAgencyCustomer"), ICustomer)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.Contracts")> _
    Public Overridable ReadOnly Property Contracts() As IAdvertisingContracts Implements IAdvertisingCustomer.Contracts
        Get
            Return CType(Getter("Contracts"), IAdvertisingContracts)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.Comments")> _
    Public Overridable Property Comments() As String Implements IAdvertisingCustomer.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(Value As String)
            Setter("Comments", value)
        End Set
    End Property
	
	''' <summary>
	''' The primary advertising contact is stored as a master id plus a sub id, like the customer
	''' and agency keys. The matching object is PrimaryAdvertisingContactCustomer.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAdvertisingContactMasterCustomerId")> _
    Public Overridable Property PrimaryAdvertisingContactMasterCustomerId() As String Implements IAdvertisingCustomer.PrimaryAdvertisingContactMasterCustomerId
        Get
            Return CType(Getter("PrimaryAdvertisingContactMasterCustomerId"), String)
        End Get
        Set(Value As String)
            Setter("PrimaryAdvertisingContactMasterCustomerId", value)
        End Set
    End Property
	
	''' <summary>
	''' Integer part of the contact key; a missing value reads back as 0.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAdvertisingContactSubCustomerId")> _
    Public Overridable Property PrimaryAdvertisingContactSubCustomerId() As Integer Implements IAdvertisingCustomer.PrimaryAdvertisingContactSubCustomerId
        Get
            Return CType(Getter("PrimaryAdvertisingContactSubCustomerId"), Integer)
        End Get
        Set(Value As Integer)
            Setter("PrimaryAdvertisingContactSubCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencyContactMasterCustomerId")> _
    Public Overridable Property PrimaryAgencyContactMasterCustomerId() As String Implements IAdvertisingCustomer.PrimaryAgencyContactMasterCustomerId
        Get
            Return CType(Getter("PrimaryAgencyContactMasterCustomerId"), String)
        End Get
        Set(Value As String)
            Setter("PrimaryAgencyContactMasterCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencyContactSubCustomerId")> _
    Public Overridable Property PrimaryAgencyContactSubCustomerId() As Integer Implements IAdvertisingCustomer.PrimaryAgencyContactSubCustomerId
        Get
            Return CType(Getter("PrimaryAgencyContactSubCustomerId"), Integer)
        End Get
        Set(Value As Integer)
            Setter("PrimaryAgencyContactSubCustomerId", value)
        End Set
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAdvertisingContactCustomer")> _
    Public Overridable ReadOnly Property PrimaryAdvertisingContactCustomer() As ICustomer Implements IAdvertisingCustomer.PrimaryAdvertisingContactCustomer
        Get
            Return CType(Getter("PrimaryAdvertisingContactCustomer"), ICustomer)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.PrimaryAgencyContactCustomer")> _
    Public Overridable ReadOnly Property PrimaryAgencyContactCustomer() As ICustomer Implements IAdvertisingCustomer.PrimaryAgencyContactCustomer
        Get
            Return CType(Getter("PrimaryAgencyContactCustomer"), ICustomer)
        End Get
    End Property
	
	''' <summary>
	''' Detail for the address is read through Getter, separately from CustomerAddressId and
	''' AddressTypeCode.
	''' </summary>
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddressDetailInfo")> _
    Public Overridable ReadOnly Property AddressDetailInfo() As ICustomerAddressDetail Implements IAdvertisingCustomer.AddressDetailInfo
        Get
            Return CType(Getter("AddressDetailInfo"), ICustomerAddressDetail)
        End Get
    End Property
	
	<DataMemberAttribute(), Description("AdvertisingCustomer.AddressLabel")> _
    Public Overridable ReadOnly Property AddressLabel() As String Implements IAdvertisingCustomer.AddressLabel
        Get
            ' Returns the Friend field directly, without going through Getter, so this value is
            ' not part of the base-managed storage.
            Return _AddressLabel
        End Get
    End Property
	
#End Region

	''' <summary>
	''' Calling this on this class always throws. Callers get working behavior only from a subclass
	''' that overrides it.
	''' </summary>
	Public Overridable Sub CopyCustomerDirectoryDescription()
        Throw New NotImplementedException(" CopyCustomerDirectoryDescription is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#Region " Public shared functions "
	''' <summary>Returns the list of properties as PropertyDescriptors</summary>
	Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
		' Gives the sort order for the bindable columns. It lists the stored scalar and code
		' fields in declaration order and leaves out the String companions, the related-object
		' properties and AddressLabel.
		Dim props() As String = New String() {"MasterCustomerId", "SubCustomerId", "AdvertiserClassCode", "AdvertiserStatusCode", "AdvertiserStatusDate", "DirectoryName", "DirectoryDescription", "PrimaryAgencyMasterCustomerId", "PrimaryAgencySubCustomerId", "GiveAgencyDiscountFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CustomerAddressId", "AddressTypeCode", "Comments", "PrimaryAdvertisingContactMasterCustomerId", "PrimaryAdvertisingContactSubCustomerId", "PrimaryAgencyContactMasterCustomerId", "PrimaryAgencyContactSubCustomerId"}
		' Only properties marked Bindable(True) are asked for from the type cache.
		Dim attribs() As Attribute = New Attribute() {New BindableAttribute(True)}
		' Resolves the concrete API type registered for IAdvertisingCustomer, so a replacement
		' type's properties are returned. Then it orders them by the props array.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisingCustomer)), attribs).Sort(props)
	End Function
#End Region

End Class

End Namespace
