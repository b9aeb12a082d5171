' Holds one scheduled booking of a meeting room as a serializable business object: the facility
' customer keys, start and end dates, product, setup and breakdown times, cost, configuration and
' room codes, comments and audit values. Most properties keep no field of their own; each one
' reads and writes a named value through the Getter and Setter inherited from BusinessObject, so
' the string literal in an accessor is the storage key and renaming a property alone does not
' rename what it stores. A group of read-only values are plain Friend fields instead, which other
' code in the same assembly fills. Instances are built empty, inside a collection, from a DataRow,
' from a schema or by deserialization, and the shared PropertyDescriptors function hands out the
' bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.ComponentModel

Namespace MeetingInfo

   <System.Serializable()>
   <System.ComponentModel.Description("Meeting Room Schedule Detail")>
   Public Class MeetingRoomScheduleDetail
      Inherits BusinessObject
      Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail

      ''' <summary>
      ''' These Friend fields sit outside the named Getter/Setter values, so they are filled
      ''' directly by other code in the assembly; nothing in this class writes any of them except
      ''' _HashCode, through the HashCode setter.
      ''' </summary>
      Friend _IsRoomAssignmentValid As Boolean
      Friend _FacilityLabelName As String = String.Empty
      Friend _RoomCapacity As Long
      Friend _CostInfo As CALNENIX.API.MeetingInfo.IMeetingRoomCost
      Friend _ProductShortName As String = String.Empty
      ''' <summary>
      ''' Backs HashCode; it is a plain stored integer and this class never computes it from the
      ''' other values.
      ''' </summary>
      Friend _HashCode As Integer
      Friend _StartTime As String = String.Empty
      Friend _EndTime As String = String.Empty

#Region " Constructors "
      ''' <summary>
      ''' Creates an object with no container and no row.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub

      ''' <summary>
      ''' Create a new object in a collection.
      ''' </summary>
      ''' <param name="Container">The collection to which this object should belong.</param>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' Passes Nothing as the row, so the object joins the given collection without any loaded
         ' data.
         MyBase.New(Container, Nothing)
      End Sub

      ''' <summary>
      ''' Load an existing object from a row retrieved from the database.
      ''' </summary>
      ''' <param name="Container">The collection to which this object belongs.</param>
      ''' <param name="Row">The database row containing the object's data.</param>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
         ' Passes both the owning collection and the DataRow to the base class, which receives the
         ' row's data for the object.
         MyBase.New(Container, Row)
      End Sub
      Public Sub New(ByVal Schema As ISchema)
         ' Builds the object from a schema alone, with no container or row.
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor to deserialize from binary stream.
      ''' </summary>
      Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
         ' Hands the SerializationInfo and StreamingContext to the base class, so the class's
         ' Serializable attribute and binary deserialization go through BusinessObject.
         MyBase.New(info, context)
      End Sub
#End Region

#Region " Container Type "
      Public Overrides ReadOnly Property ContainerType() As Type
         Get
            ' Names MeetingRoomScheduleDetails as the collection type for this object.
            Return GetType(MeetingRoomScheduleDetails)
         End Get
      End Property
#End Region

#Region " Properties "
#Region " Scalar Properties "
      ''' <summary>
      ''' Every scalar property follows this pattern: Overridable Shadows hides any base member of
      ''' the same name and still lets subclasses override it, and the PropertyDescription attribute
      ''' carries the type, default value and display importance metadata for the value.
      ''' </summary>
      <PropertyDescription(PropertyType.FacilityMaster, False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Required)>
      Public Overridable Shadows Property FacilityMasterCustomer() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilityMasterCustomer
         Get
            Return CType(Getter("FacilityMasterCustomer"), String)
         End Get
         Set(ByVal Value As String)
            Setter("FacilityMasterCustomer", Value)
         End Set
      End Property

      ''' <summary>
      ''' The getter converts the stored value with CType to Integer, and the attribute gives the
      ''' text "0" as its default.
      ''' </summary>
      <PropertyDescription(PropertyType.String, False, DefaultValue:="0", DisplayImportance:=PropertyDisplayImportance.Required)>
      Public Overridable Shadows Property FacilitySubCustomer() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilitySubCustomer
         Get
            Return CType(Getter("FacilitySubCustomer"), Integer)
         End Get
         Set(ByVal Value As Integer)
            Setter("FacilitySubCustomer", Value)
         End Set
      End Property

      ''' <summary>
      ''' StartDate and EndDate are Date values held under their own names; the StartTime and
      ''' EndTime strings further down are separate fields and are not derived from these.
      ''' </summary>
      <PropertyDescription(PropertyType.[Date], False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Required, DisplayName:="Start Date")>
      Public Overridable Shadows Property StartDate() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.StartDate
         Get
            Return CType(Getter("StartDate"), Date)
         End Get
         Set(ByVal Value As Date)
            Setter("StartDate", Value)
         End Set
      End Property

      <PropertyDescription(PropertyType.[Date], False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Required, DisplayName:="End Date")>
      Public Overridable Shadows Property EndDate() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.EndDate
         Get
            Return CType(Getter("EndDate"), Date)
         End Get
         Set(ByVal Value As Date)
            Setter("EndDate", Value)
         End Set
      End Property

      <PropertyDescription(PropertyType.Int64, False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Required)>
      Public Overridable Shadows Property ProductId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ProductId
         Get
            Return CType(Getter("ProductId"), Long)
         End Get
         Set(ByVal Value As Long)
            Setter("ProductId", Value)
         End Set
      End Property

      ''' <summary>
      ''' SetupTime and BreakdownTime are marked Optional, unlike the Required dates and product,
      ''' and each one is converted to Integer on every read.
      ''' </summary>
      <PropertyDescription(PropertyType.[Integer], False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Optional)>
      Public Overridable Shadows Property SetupTime() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.SetupTime
         Get
            Return CType(Getter("SetupTime"), Integer)
         End Get
         Set(ByVal Value As Integer)
            Setter("SetupTime", Value)
         End Set
      End Property

      <PropertyDescription(PropertyType.[Integer], False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Optional)>
      Public Overridable Shadows Property BreakdownTime() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.BreakdownTime
         Get
            Return CType(Getter("BreakdownTime"), Integer)
         End Get
         Set(ByVal Value As Integer)
            Setter("BreakdownTime", Value)
         End Set
      End Property

      ''' <summary>
      ''' The default is given as the text "System.Decimal.Zero" in the attribute, and the getter
      ''' converts the stored value with CType to Decimal.
      ''' </summary>
      <PropertyDescription(PropertyType.Decimal, False, DefaultValue:="System.Decimal.Zero", DisplayImportance:=PropertyDisplayImportance.Optional)>
      Public Overridable Shadows Property Cost() As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.Cost
         Get
            Return CType(Getter("Cost"), Decimal)
         End Get
         Set(ByVal Value As Decimal)
            Setter("Cost", Value)
         End Set
      End Property

      ''' <summary>
      ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so neither this class nor its
      ''' interface lets callers assign them; they are marked Invisible for display.
      ''' </summary>
      <PropertyDescription(PropertyType.String, True, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Invisible)>
      Public Overridable Shadows ReadOnly Property AddedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.AddedBy
         Get
            Return CType(Getter("AddedBy"), String)
         End Get
      End Property

      <PropertyDescription(PropertyType.[Date], True, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Invisible)>
      Public Overridable Shadows ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.AddedOn
         Get
            Return CType(Getter("AddedOn"), Date)
         End Get
      End Property

      <PropertyDescription(PropertyType.String, True, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Invisible)>
      Public Overridable Shadows ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ChangedBy
         Get
            Return CType(Getter("ChangedBy"), String)
         End Get
      End Property

      <PropertyDescription(PropertyType.[Date], True, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Invisible)>
      Public Overridable Shadows ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ChangedOn
         Get
            Return CType(Getter("ChangedOn"), Date)
         End Get
      End Property

      ''' <summary>
      ''' Read-only Int64 with a default of "0"; it is exposed through the interface but cannot be
      ''' set through this class.
      ''' </summary>
      <PropertyDescription(PropertyType.Int64, True, DefaultValue:="0", DisplayImportance:=PropertyDisplayImportance.Invisible)>
      Public Overridable Shadows ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ConcurrencyId
         Get
            Return CType(Getter("ConcurrencyId"), Long)
         End Get
      End Property

#End Region

#Region " Navigation Properties "
      ''' <summary>
      ''' Implements Room from IMeetingRoomScheduleBase rather than from IMeetingRoomScheduleDetail,
      ''' and it is the only property here without Shadows; it has no PropertyDescription attribute
      ''' and does not appear in the sort list.
      ''' </summary>
      Public Overridable ReadOnly Property Room() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleBase.Room
         Get
            Return CType(Getter("Room"), CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
         End Get
      End Property
#End Region

#Region " Code Properties "
      ''' <summary>
      ''' Comments is declared as a Blob of size 1024, while Description is a String of size 80.
      ''' </summary>
      <PropertyDescription(PropertyType.Blob, False, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Optional, Size:=1024)>
      Public Overridable Shadows Property Comments() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.Comments
         Get
            Return CType(Getter("Comments"), String)
         End Get
         Set(ByVal Value As String)
            Setter("Comments", Value)
         End Set
      End Property

      <PropertyDescription(PropertyType.String, True, DefaultValue:="", DisplayImportance:=PropertyDisplayImportance.Optional, Size:=80)>
      Public Overridable Shadows Property Description() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.Description
         Get
            Return CType(Getter("Description"), String)
         End Get
         Set(ByVal Value As String)
            Setter("Description", Value)
         End Set
      End Property

#End Region

#Region " Additional Properties "
      ''' <summary>
      ''' ProductInfo, FacilityInfo and CapacityInfo are read-only objects fetched by name through
      ''' Getter, so they are neither stored in the Friend fields nor named in the sort list.
      ''' </summary>
      Public Overridable Shadows ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ProductInfo
         Get
            Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property IsRoomAssignmentValid() As Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.IsRoomAssignmentValid
         Get
            ' Returns the Friend field as it stands, which is False until other code in the
            ' assembly sets it.
            Return _IsRoomAssignmentValid
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilityInfo
         Get
            Return CType(Getter("FacilityInfo"), CALNENIX.API.CustomerInfo.ICustomer)
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property FacilityLabelName() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilityLabelName
         Get
            Return _FacilityLabelName
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property RoomCapacity() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.RoomCapacity
         Get
            Return _RoomCapacity
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property CapacityInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.CapacityInfo
         Get
            Return CType(Getter("CapacityInfo"), CALNENIX.API.MeetingInfo.IMeetingRoomCapacity)
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property CostInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCost Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.CostInfo
         Get
            Return _CostInfo
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property ProductShortName() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ProductShortName
         Get
            Return _ProductShortName
         End Get
      End Property

      ''' <summary>
      ''' Unlike the other additional values, HashCode has a public setter that writes the Friend
      ''' field directly instead of going through Setter.
      ''' </summary>
      Public Overridable Shadows Property HashCode() As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.HashCode
         Get
            Return _HashCode
         End Get
         Set(ByVal Value As Integer)
            _HashCode = Value
         End Set
      End Property

      ''' <summary>
      ''' ParentProductID is read and written through Getter and Setter like the scalar values, and
      ''' it is the only additional property named in the sort list besides the two code values and
      ''' the id.
      ''' </summary>
      Public Overridable Shadows Property ParentProductID() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ParentProductID
         Get
            Return CType(Getter("ParentProductID"), Long)
         End Get
         Set(ByVal Value As Long)
            Setter("ParentProductID", Value)
         End Set
      End Property

      ''' <summary>
      ''' StartTime and EndTime return the Friend strings, which stay String.Empty until other code
      ''' in the assembly assigns them.
      ''' </summary>
      Public Overridable Shadows ReadOnly Property StartTime() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.StartTime
         Get
            Return _StartTime
         End Get
      End Property

      Public Overridable Shadows ReadOnly Property EndTime() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.EndTime
         Get
            Return _EndTime
         End Get
      End Property

      ''' <summary>
      ''' Holds the configuration as an ICode object under the key "ConfigurationCode";
      ''' ConfigurationCodeString below is a string view of the same key.
      ''' </summary>
      Public Overridable Shadows Property ConfigurationCode() As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ConfigurationCode
         Get
            Return CType(Getter("ConfigurationCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("ConfigurationCode", Value)
         End Set
      End Property

      Public Property ConfigurationCodeString() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.ConfigurationCodeString
         Get
            ' Reads the same "ConfigurationCode" key but passes True as a second argument and
            ' converts the result to String.
            Return CType(Getter("ConfigurationCode", True), String)
         End Get
         Set(ByVal Value As String)
            ' Reads the current ConfigurationCode, calls List on it with the given string,
            ' converts the result with ToCodeObject and assigns it back through the
            ' ConfigurationCode setter, so the string is turned into a code through the object
            ' that is already held.
            ConfigurationCode = ConfigurationCode.List(Value).ToCodeObject()
         End Set
      End Property

      Public Overridable Shadows Property FacilityRoomId() As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilityRoomId
         Get
            Return CType(Getter("FacilityRoomId"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("FacilityRoomId", Value)
         End Set
      End Property

      Public Property FacilityRoomIdString() As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.FacilityRoomIdString
         Get
            ' Reads the "FacilityRoomId" key with True as the second argument and converts the
            ' result to String.
            Return CType(Getter("FacilityRoomId", True), String)
         End Get
         Set(ByVal Value As String)
            ' Works like ConfigurationCodeString: looks the string up through List on the current
            ' FacilityRoomId code object, then stores the resulting code through the
            ' FacilityRoomId setter.
            FacilityRoomId = FacilityRoomId.List(Value).ToCodeObject()
         End Set
      End Property

      ''' <summary>
      ''' Stored and read under the key "MeetingRoomScheduleDetailId" like the other scalar values;
      ''' it is the last name in the sort list.
      ''' </summary>
      Public Overridable Shadows Property MeetingRoomScheduleDetailId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail.MeetingRoomScheduleDetailId
         Get
            Return CType(Getter("MeetingRoomScheduleDetailId"), Long)
         End Get
         Set(ByVal Value As Long)
            Setter("MeetingRoomScheduleDetailId", Value)
         End Set
      End Property
#End Region

#End Region

#Region " Property Descriptors "
      ''' <summary>
      ''' Shared, so callers can get the descriptor list without an instance.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         Dim filterAttributes As Attribute()
         Dim descriptors As PropertyDescriptorCollection
         ' Dim sortOrder(18) gives 19 slots, indexes 0 to 18, one for each name assigned below;
         ' adding a name means raising this bound too.
         Dim sortOrder(18) As String
         ' New Attribute(0) {} gives a one-element array, filled at index 0 with the Bindable
         ' filter.
         filterAttributes = New Attribute(0) {}
         sortOrder(0) = "FacilityMasterCustomer"
         sortOrder(1) = "FacilitySubCustomer"
         sortOrder(2) = "StartDate"
         sortOrder(3) = "EndDate"
         sortOrder(4) = "ProductId"
         sortOrder(5) = "SetupTime"
         sortOrder(6) = "BreakdownTime"
         sortOrder(7) = "Cost"
         sortOrder(8) = "AddedBy"
         sortOrder(9) = "AddedOn"
         sortOrder(10) = "ChangedBy"
         sortOrder(11) = "ChangedOn"
         sortOrder(12) = "ConcurrencyId"
         sortOrder(13) = "Comments"
         sortOrder(14) = "Description"
         sortOrder(15) = "ParentProductID"
         sortOrder(16) = "ConfigurationCode"
         sortOrder(17) = "FacilityRoomId"
         sortOrder(18) = "MeetingRoomScheduleDetailId"
         ' Asks only for properties that match BindableAttribute(True).
         filterAttributes(0) = New BindableAttribute(True)
         ' Maps the IMeetingRoomScheduleDetail interface to its API type, then fetches that type's
         ' properties from the type cache using the Bindable filter.
         descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail)), filterAttributes)
         ' PropertyDescriptorCollection.Sort puts the properties named in sortOrder first, in
         ' array order, and any other returned properties after them in alphabetical order; for
         ' example ConfigurationCodeString, which is not in the array, would follow
         ' MeetingRoomScheduleDetailId if the filter returns it.
         Return descriptors.Sort(sortOrder)
      End Function
#End Region

   End Class

End Namespace
