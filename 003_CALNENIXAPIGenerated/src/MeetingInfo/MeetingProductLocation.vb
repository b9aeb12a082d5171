Imports System.ComponentModel
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Interfaces

Namespace MeetingInfo
''' <summary>
''' The Description text is what component-model tools such as the property grid show for this type;
''' Serializable lets the object be copied by runtime serialization.
''' </summary>
<Serializable(), Description("Meeting Product Location")> _
Public Class [MeetingProductLocation]
  Inherits BusinessObject
  Implements API.MeetingInfo.IMeetingProductLocation


#Region ":: INTERNAL FIELDS"
  ''' <summary>
  ''' These two fields start as an empty string, so the read-only facility names return "" rather
  ''' than Nothing until something in the assembly assigns them.
  ''' </summary>
  Friend _FacilityLabelName As String = String.Empty
  Friend _FacilityLastName As String = String.Empty
  ''' <summary>
  ''' These four values live in plain fields, not in the Getter/Setter store. They are not among the
  ''' ten columns listed in PropertyDescriptors.
  ''' </summary>
  Friend _SessionProductId As Long
  Friend _AllScheduleMasters As API.MeetingInfo.IMeetingRoomScheduleMasters
  Friend _SessionProductScheduleMasters As API.MeetingInfo.IMeetingRoomScheduleMasters
  Friend _HashCode As Integer
#End Region

  '''' Dont set a default value for properties backed by fields
  '''' in CSLA classes or our Clone on Save pattern breaks (PD-12435 / 12436)
  '''' Instead, set defaults in the DB

#Region ":: CONSTRUCTORS"

  ' Used by business code to create a new object
  Public Sub New()

  End Sub

  ' Used by business code to create a new object. Should be marked as 'Friend' for SYDETIA classes
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passing Nothing as the row creates the object with no loaded data.
    MyBase.New(Container, Nothing)

  End Sub
  ' Used to load an object from a datarow ( used by many CSLA core classes and some SYDETIA data access code)
  '''  ''' <param name="Container">The container used to manipulate the current object</param>
  '''  ''' <param name="Row">The data row holding the object data</param>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)

  End Sub

  ' Tools and serialized output only
  ' Not to be used by business code
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)

  End Sub

  ''' <summary>
  ''' The runtime formatter calls a constructor with this exact signature when the base type
  ''' implements ISerializable. Removing it would break deserialization in that case.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)

  End Sub

#End Region

#Region " :: SYDETIA"

  ''' <summary>
  ''' Names the collection type that holds instances of this class.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(MeetingProductLocations)
    End Get
  End Property

  ''' <summary>
  ''' The ProductId property (of type Long).  ReadWrite, Mandatory, DataLength(8,False), Column(0, ProductId)
  ''' <br />Description:  
  ''' </summary>
  ''' <value>The ProductId property value</value>
  Public Overridable Property [ProductId] As Long Implements API.MeetingInfo.IMeetingProductLocation.ProductId
    Get
      ' If Getter returns Nothing, CLng yields 0. A value that cannot be converted, such as
      ' DBNull, throws InvalidCastException.
      Return CLng(Getter("ProductId"))
    End Get
    Set(ByVal value As Long)
      Setter("ProductId", value)
    End Set
  End Property

  ''' <summary>
  ''' The MasterCustomerId property (of type String).  ReadWrite, Mandatory, DataLength(20,False), Column(1, MasterCustomerId)
  ''' <br />Description:  
  ''' </summary>
  ''' <value>The MasterCustomerId property value</value>
  Public Overridable Property [MasterCustomerId] As String Implements API.MeetingInfo.IMeetingProductLocation.MasterCustomerId
    Get
      ' CStr passes Nothing through, so a missing value comes back as Nothing, not "".
      Return CStr(Getter("MasterCustomerId"))
    End Get
    Set(ByVal value As String)
      Setter("MasterCustomerId", value)
    End Set
  End Property

  ''' <summary>
  ''' The SubCustomerId property (of type Integer).  ReadWrite, Mandatory, DataLength(10,False), Column(2, SubCustomerId)
  ''' <br />Description:  
  ''' </summary>
  ''' <value>The SubCustomerId property value</value>
  Public Overridable Property [SubCustomerId] As Integer Implements API.MeetingInfo.IMeetingProductLocation.SubCustomerId
    Get
      Return CInt(Getter("SubCustomerId"))
    End Get
    Set(ByVal value As Integer)
      Setter("SubCustomerId", value)
    End Set
  End Property

  ''' <summary>
  ''' The AddedBy property (of type String).  ReadOnly, Mandatory, DataLength(20,False), Column(3, AddedBy)
  ''' <br />Description: Name of user record was added by 
  ''' </summary>
  ''' <value>The AddedBy property value</value>
  Public Overridable ReadOnly Property [AddedBy] As String
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  ''' <summary>
  ''' The AddedOn property (of type Date).  ReadOnly, Mandatory, DataLength(0,False), Column(4, AddedOn)
  ''' <br />Description: Date and time record was added 
  ''' </summary>
  ''' <value>The AddedOn property value</value>
  Public Overridable ReadOnly Property [AddedOn] As Date
    Get
      ' CDate of Nothing gives Date.MinValue, 1/1/0001 12:00:00 AM, rather than failing.
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  ''' <summary>
  ''' The ChangedBy property (of type String).  ReadOnly, Mandatory, DataLength(20,False), Column(5, ChangedBy)
  ''' <br />Description: Name of user who last changed the record (empty string if record never change) 
  ''' </summary>
  ''' <value>The ChangedBy property value</value>
  Public Overridable ReadOnly Property [ChangedBy] As String
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  ''' <summary>
  ''' The ChangedOn property (of type Date).  ReadOnly, Mandatory, DataLength(0,False), Column(6, ChangedOn)
  ''' <br />Description: Date and time record was last changed 
  ''' </summary>
  ''' <value>The ChangedOn property value</value>
  Public Overridable ReadOnly Property [ChangedOn] As Date
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  ''' <summary>
  ''' The ConcurrencyId property (of type Long).  ReadOnly, Mandatory, DataLength(8,False), Column(7, ConcurrencyId)
  ''' <br />Description: ConCurrency Id used in optimistic concurrency 
  ''' </summary>
  ''' <value>The ConcurrencyId property value</value>
  Public Overridable ReadOnly Property [ConcurrencyId] As Long
    Get
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' The Customer property (of type ICustomer).  ReadOnly, Child
  ''' </summary>
  ''' <value>The Customer property value</value>
  Public Overridable ReadOnly Property [Customer] As ICustomer Implements API.MeetingInfo.IMeetingProductLocation.Customer
    Get
      ' DirectCast returns Nothing for Nothing. It throws InvalidCastException if the stored
      ' object does not implement ICustomer.
      Return DirectCast(Getter("Customer"), ICustomer)
    End Get
  End Property

  ''' <summary>
  ''' The PrimaryLocationFlag property (of type Boolean).  ReadWrite, Mandatory, DataLength(0,False), Column(8, PrimaryLocationFlag)
  ''' <br />Description: If true this is the Primary Location of the Customer 
  ''' </summary>
  ''' <value>The PrimaryLocationFlag property value</value>
  Public Overridable Property [PrimaryLocationFlag] As Boolean Implements API.MeetingInfo.IMeetingProductLocation.PrimaryLocationFlag
    Get
      Return CBool(Getter("PrimaryLocationFlag"))
    End Get
    Set(ByVal value As Boolean)
      Setter("PrimaryLocationFlag", value)
    End Set
  End Property


  ''' <summary>
  ''' This is read-only through the interface and is backed only by _FacilityLabelName, so only
  ''' assembly code can change it.
  ''' </summary>
  Public Overridable ReadOnly Property [FacilityLabelName] As String Implements API.MeetingInfo.IMeetingProductLocation.FacilityLabelName
    Get
      Return _FacilityLabelName
    End Get
  End Property

  ''' <summary>
  ''' The ProductInfo property (of type IProduct).  ReadOnly, Child
  ''' </summary>
  ''' <value>The ProductInfo property value</value>
  Public Overridable ReadOnly Property [ProductInfo] As IProduct Implements API.MeetingInfo.IMeetingProductLocation.ProductInfo
    Get
      Return DirectCast(Getter("ProductInfo"), IProduct)
    End Get
  End Property

  ''' <summary>
  ''' The MeetingProductLocations property (of type IMeetingProductLocations).  ReadOnly, Parent
  ''' </summary>
  ''' <value>The MeetingProductLocations property value</value>
  Public Overridable ReadOnly Property [MeetingProductLocations] As API.MeetingInfo.IMeetingProductLocations
    Get
      Return DirectCast(Getter("MeetingProductLocations"), API.MeetingInfo.IMeetingProductLocations)
    End Get
  End Property

  ''' <summary>
  ''' The Location property (of type String).  ReadWrite, Mandatory, DataLength(20,False), Column(9, Location)
  ''' <br />Description: Facility code of the Location 
  ''' </summary>
  ''' <value>The Location property value</value>
  Public Overridable Property [Location] As String Implements API.MeetingInfo.IMeetingProductLocation.Location
    Get
      Return CStr(Getter("Location"))
    End Get
    Set(ByVal value As String)
      Setter("Location", value)
    End Set
  End Property

  ''' <summary>
  ''' The RoomScheduleMasters property (of type IMeetingRoomScheduleMasters).  ReadOnly, IsChildList
  ''' </summary>
  ''' <value>The RoomScheduleMasters property value</value>
  Public Overridable ReadOnly Property [RoomScheduleMasters] As API.MeetingInfo.IMeetingRoomScheduleMasters Implements API.MeetingInfo.IMeetingProductLocation.RoomScheduleMasters
    Get
      Return DirectCast(Getter("RoomScheduleMasters"), API.MeetingInfo.IMeetingRoomScheduleMasters)
    End Get
  End Property

  ''' <summary>
  ''' The Rooms property (of type IMeetingFacilityRooms).  ReadOnly, IsChildList
  ''' </summary>
  ''' <value>The Rooms property value</value>
  Public Overridable ReadOnly Property [Rooms] As API.MeetingInfo.IMeetingFacilityRooms
    Get
      Return DirectCast(Getter("Rooms"), API.MeetingInfo.IMeetingFacilityRooms)
    End Get
  End Property


  Public Overridable ReadOnly Property [FacilityLastName] As String Implements API.MeetingInfo.IMeetingProductLocation.FacilityLastName
    Get
      Return _FacilityLastName
    End Get
  End Property

  ''' <summary>
  ''' The FacilityScheduleMasters property (of type IMeetingRoomScheduleMasters).  ReadOnly, IsChildList
  ''' </summary>
  ''' <value>The FacilityScheduleMasters property value</value>
  Public Overridable ReadOnly Property [FacilityScheduleMasters] As API.MeetingInfo.IMeetingRoomScheduleMasters
    Get
      Return DirectCast(Getter("FacilityScheduleMasters"), API.MeetingInfo.IMeetingRoomScheduleMasters)
    End Get
  End Property


  Public Overridable Property [SessionProductId] As Long Implements API.MeetingInfo.IMeetingProductLocation.SessionProductId
    Get
      Return _SessionProductId
    End Get
    Set(ByVal Value As Long)
      ' This setter writes the field directly and does not go through Setter.
      _SessionProductId = Value
    End Set
  End Property


  Public Overridable Property [AllScheduleMasters] As API.MeetingInfo.IMeetingRoomScheduleMasters Implements API.MeetingInfo.IMeetingProductLocation.AllScheduleMasters
    Get
      Return _AllScheduleMasters
    End Get
    Set(ByVal Value As API.MeetingInfo.IMeetingRoomScheduleMasters)
      _AllScheduleMasters = Value
    End Set
  End Property


  Public Overridable Property [SessionProductScheduleMasters] As API.MeetingInfo.IMeetingRoomScheduleMasters Implements API.MeetingInfo.IMeetingProductLocation.SessionProductScheduleMasters
    Get
      Return _SessionProductScheduleMasters
    End Get
    Set(ByVal Value As API.MeetingInfo.IMeetingRoomScheduleMasters)
      _SessionProductScheduleMasters = Value
    End Set
  End Property


  ''' <summary>
  ''' This is a stored integer set by callers, not Object.GetHashCode. RemoveScheduleMaster takes a
  ''' value of the same name as its key.
  ''' </summary>
  Public Overridable Property [HashCode] As Integer Implements API.MeetingInfo.IMeetingProductLocation.HashCode
    Get
      Return _HashCode
    End Get
    Set(ByVal Value As Integer)
      _HashCode = Value
    End Set
  End Property

  ''' <summary>
  ''' The RoomScheduleDetails property (of type IMeetingRoomScheduleDetails).  ReadOnly, IsChildList
  ''' </summary>
  ''' <value>The RoomScheduleDetails property value</value>
  Public Overridable ReadOnly Property [RoomScheduleDetails] As API.MeetingInfo.IMeetingRoomScheduleDetails Implements API.MeetingInfo.IMeetingProductLocation.RoomScheduleDetails
    Get
      Return DirectCast(Getter("RoomScheduleDetails"), API.MeetingInfo.IMeetingRoomScheduleDetails)
    End Get
  End Property

  ''' <summary>
  ''' Create a RoomSchedulceMaster and RoomScheduleDetail. Called When a row is checked on the MeetingProductLocation object 
  ''' </summary>
  ''' <param name="FacilityRoomID">Concatenated room and facility string to identify a specific Meeting Facility Room</param>
  ''' <param name="ConfigurationCode">the ConfigCode of the ParentProduct of the room</param>
  ''' <param name="StartDate">The start date of the Product</param>
  ''' <param name="EndDate">The end date of the Product</param>
  ''' <param name="ProductId">in the case of an e.g. Online Course the ProductId of the Online Pod</param>
  Public Overridable Function [CreateSchedule](ByVal [FacilityRoomId] As String, ByVal [ConfigurationCode] As String, ByVal [StartDate] As Date, ByVal [EndDate] As Date, Optional ByVal [ProductId] As Long = 0, Optional ByVal [InvSession] As Boolean = False) As Boolean Implements API.MeetingInfo.IMeetingProductLocation.CreateSchedule
    ' This method always throws here. A derived type must override it before callers can create a
    ' schedule through the interface.
    Throw New System.NotImplementedException(" CreateSchedule is not implemeted in the generated layer.  Please use the base layer method.")
  End Function


  Public Overridable Function [AddScheduleMaster](ByVal [ProductId] As Long) As API.MeetingInfo.IMeetingRoomScheduleMaster Implements API.MeetingInfo.IMeetingProductLocation.AddScheduleMaster
    ' This always throws unless overridden, like CreateSchedule.
    Throw New System.NotImplementedException(" AddScheduleMaster is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Remove a Schedule Master from the ProductLocation if a Session is unchecked (Delete Room Schedule)
  ''' </summary>
  ''' <param name="HashCode">An integer passed back from the UI - client side control to identify the much have record in the controls collection list</param>
  Public Overridable Function [RemoveScheduleMaster](ByVal [HashCode] As Integer) As String Implements API.MeetingInfo.IMeetingProductLocation.RemoveScheduleMaster
    ' This always throws unless overridden. The HashCode argument is meant to match the HashCode
    ' property of a held record.
    Throw New System.NotImplementedException(" RemoveScheduleMaster is not implemeted in the generated layer.  Please use the base layer method.")
  End Function


  Public Overridable Function [IsDetailValid](ByVal [ParentProductId] As Long, ByVal [FacilityRoomId] As String, ByVal [StartDate] As Date, ByVal [EndDate] As Date, Optional ByVal [SetupTime] As Integer = 0, Optional ByVal [BreakdownTime] As Integer = 0) As API.MeetingInfo.IMeetingRoomScheduleMaster Implements API.MeetingInfo.IMeetingProductLocation.IsDetailValid
    ' This always throws unless overridden. SetupTime and BreakdownTime default to 0 when omitted.
    Throw New System.NotImplementedException(" IsDetailValid is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  ''' <summary>
  ''' Remove a MeetingRoomSchedule from the MeetingProductLocation - called when a row is unchecked on the MeetingProductLocation Object
  ''' </summary>
  ''' <param name="FacilityRoomId">Concatenated room and facility string to identify a specific Meeting Facility Room</param>
  ''' <param name="ConfigCode">the ConfigurationCode</param>
  Public Overridable Function [RemoveSchedule](ByVal [FacilityRoomID] As String, ByVal [ConfigCode] As String, ByVal [InvSession] As Boolean) As Boolean Implements API.MeetingInfo.IMeetingProductLocation.RemoveSchedule
    ' This always throws unless overridden, like the other scheduling members above.
    Throw New System.NotImplementedException(" RemoveSchedule is not implemeted in the generated layer.  Please use the base layer method.")
  End Function


  ''' <summary>
  ''' Returns a property descriptor collection for this type
  ''' </summary>
  ''' <returns>A propertydescriptor collection for this type</returns>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim Attributes() As Attribute
    ' VB array bounds are inclusive, so Columns(9) holds ten entries, indexes 0 to 9.
    Dim Columns(9) As String
    ' This gives a single slot, index 0, for the BindableAttribute filter.
    ReDim Attributes(0)
    ' The order here follows the Column(n) numbers in the property summaries, from ProductId at 0
    ' to Location at 9. A new column needs both a larger array and an entry at its index.
    Columns(0) = "ProductId"
    Columns(1) = "MasterCustomerId"
    Columns(2) = "SubCustomerId"
    Columns(3) = "AddedBy"
    Columns(4) = "AddedOn"
    Columns(5) = "ChangedBy"
    Columns(6) = "ChangedOn"
    Columns(7) = "ConcurrencyId"
    Columns(8) = "PrimaryLocationFlag"
    Columns(9) = "Location"
    ' BindableAttribute(True) is the only attribute passed as a filter for the property lookup.
    Attributes(0) = New BindableAttribute(True)
    ' Properties are looked up on the API type mapped to IMeetingProductLocation, not on this
    ' class directly. Sort(Columns) puts the listed names first in the order given.
    Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(API.MeetingInfo.IMeetingProductLocation)), Attributes).Sort(Columns)

  End Function


#End Region


End Class
End Namespace
