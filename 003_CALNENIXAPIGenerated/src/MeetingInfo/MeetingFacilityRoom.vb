' Wraps one meeting facility room record as a business object whose persisted values are read and
' written through the inherited name-keyed Getter and Setter, so each property is a thin typed
' cast over that store. RoomSquareArea and Visible are the exceptions: they read Friend fields
' that sit outside that store. The collection type it belongs to is reported through
' ContainerType, and the shared PropertyDescriptors function gives binding code a fixed column
' order. The two association checks always throw here, so a derived type must override them before
' anyone calls them.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
''' <summary>
''' Marked Serializable, so the serialization constructor below has to stay in step with what the
''' base class writes.
''' </summary>
<System.Serializable(), System.ComponentModel.Description("Meeting Facility Room")>
Public Class MeetingFacilityRoom
  Inherits BusinessObject
  Implements IMeetingFacilityRoom

  ''' <summary>
  ''' Backs the read-only RoomSquareArea and is not stored through Setter. Being Friend, it can only
  ''' be filled by code in this assembly; until then it reads as zero.
  ''' </summary>
  Friend _RoomSquareArea As Decimal
  ''' <summary>
  ''' Backs Visible, which is held only in this field and never passed to Setter.
  ''' </summary>
  Friend _Visible As Boolean

#Region " Constructors "


  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so the object starts attached to the container without any data row
  ''' behind it.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


#End Region

#Region " ContainerType "

  ''' <summary>
  ''' Returns the collection type that holds this object, which is MeetingFacilityRooms and not a
  ''' list interface.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(MeetingFacilityRooms)
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Like the other stored properties, this casts whatever Getter returns for the key to the
  ''' declared type, so the key string must match the schema property name exactly.
  ''' </summary>
  Public Overridable Property FacilityMasterCustomer As String Implements IMeetingFacilityRoom.FacilityMasterCustomer
    Get
      Return CType(Me.Getter("FacilityMasterCustomer"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("FacilityMasterCustomer", Value)
    End Set
  End Property

  Public Overridable Property FacilitySubCustomer As Integer Implements IMeetingFacilityRoom.FacilitySubCustomer
    Get
      Return CType(Me.Getter("FacilitySubCustomer"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("FacilitySubCustomer", Value)
    End Set
  End Property

  Public Overridable Property Description As String Implements IMeetingFacilityRoom.Description
    Get
      Return CType(Me.Getter("Description"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Description", Value)
    End Set
  End Property

  Public Overridable Property RoomTypeCode As ICode Implements IMeetingFacilityRoom.RoomTypeCode
    Get
      Return CType(Me.Getter("RoomTypeCode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("RoomTypeCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' Not Overridable and not part of IMeetingFacilityRoom, so it is reached only through this
  ''' class. The getter passes True as a second argument to Getter, unlike the typed RoomTypeCode
  ''' getter.
  ''' </summary>
  Public Property RoomTypeCodeString As String
    Get
      Return CType(Me.Getter("RoomTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through the List of the code currently held in RoomTypeCode and stores
      ' the code object it gets back. This means RoomTypeCode must already hold a code, because
      ' reading .List from Nothing throws.
      RoomTypeCode = RoomTypeCode.List.Item(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property Length As Integer Implements IMeetingFacilityRoom.Length
    Get
      Return CType(Me.Getter("Length"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("Length", Value)
    End Set
  End Property

  Public Overridable Property Width As Integer Implements IMeetingFacilityRoom.Width
    Get
      Return CType(Me.Getter("Width"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("Width", Value)
    End Set
  End Property

  Public Overridable Property Comments As String Implements IMeetingFacilityRoom.Comments
    Get
      Return CType(Me.Getter("Comments"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Comments", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit and concurrency values (AddedBy through ConcurrencyId) have getters only, so callers
  ''' cannot set them through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements IMeetingFacilityRoom.AddedBy
    Get
      Return CType(Me.Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements IMeetingFacilityRoom.AddedOn
    Get
      Return CType(Me.Getter("AddedOn"), Date)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements IMeetingFacilityRoom.ChangedBy
    Get
      Return CType(Me.Getter("ChangedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements IMeetingFacilityRoom.ChangedOn
    Get
      Return CType(Me.Getter("ChangedOn"), Date)
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IMeetingFacilityRoom.ConcurrencyId
    Get
      Return CType(Me.Getter("ConcurrencyId"), Int64)
    End Get
  End Property

  ''' <summary>
  ''' The three collection properties that follow are read-only, and each comes from Getter cast to
  ''' its list interface. None of them is listed in PropertyDescriptors.
  ''' </summary>
  Public Overridable ReadOnly Property RoomCapacities As IMeetingRoomCapacities Implements IMeetingFacilityRoom.RoomCapacities
    Get
      Return CType(Me.Getter("RoomCapacities"), IMeetingRoomCapacities)
    End Get
  End Property

  Public Overridable ReadOnly Property RoomScheduleDetails As IMeetingRoomScheduleDetails Implements IMeetingFacilityRoom.RoomScheduleDetails
    Get
      Return CType(Me.Getter("RoomScheduleDetails"), IMeetingRoomScheduleDetails)
    End Get
  End Property

  Public Overridable ReadOnly Property RoomScheduleMasters As IMeetingRoomScheduleMasters Implements IMeetingFacilityRoom.RoomScheduleMasters
    Get
      Return CType(Me.Getter("RoomScheduleMasters"), IMeetingRoomScheduleMasters)
    End Get
  End Property

  Public Overridable Property FacilityRoomId As String Implements IMeetingFacilityRoom.FacilityRoomId
    Get
      Return CType(Me.Getter("FacilityRoomId"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("FacilityRoomId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Returns the Friend field directly, so a change to that field is not seen by anything that
  ''' watches Setter.
  ''' </summary>
  Public Overridable ReadOnly Property RoomSquareArea As Decimal Implements IMeetingFacilityRoom.RoomSquareArea
    Get
      Return Me._RoomSquareArea
    End Get
  End Property

  Public Overridable ReadOnly Property RoomCosts As IMeetingRoomCosts Implements IMeetingFacilityRoom.RoomCosts
    Get
      Return CType(Me.Getter("RoomCosts"), IMeetingRoomCosts)
    End Get
  End Property

  ''' <summary>
  ''' The setter only assigns the field, so changing Visible goes through no Setter-based handling.
  ''' </summary>
  Public Overridable Property Visible As Boolean Implements IMeetingFacilityRoom.Visible
    Get
      Return Me._Visible
    End Get
    Set(ByVal Value As Boolean)
      Me._Visible = Value
    End Set
  End Property

  Public Overridable Property DefaultSetUpTime As Integer Implements IMeetingFacilityRoom.DefaultSetUpTime
    Get
      Return CType(Me.Getter("DefaultSetUpTime"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("DefaultSetUpTime", Value)
    End Set
  End Property

  Public Overridable Property DefaultBreakDownTime As Integer Implements IMeetingFacilityRoom.DefaultBreakDownTime
    Get
      Return CType(Me.Getter("DefaultBreakDownTime"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("DefaultBreakDownTime", Value)
    End Set
  End Property

  Public Overridable Property EnforceConflictCheckFlag As Boolean Implements IMeetingFacilityRoom.EnforceConflictCheckFlag
    Get
      Return CType(Me.Getter("EnforceConflictCheckFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Me.Setter("EnforceConflictCheckFlag", Value)
    End Set
  End Property

  ''' <summary>
  ''' Always throws NotImplementedException, as does IsProductAssociatedWithRoom below.
  ''' </summary>
  Public Overridable Function IsOrderAssociatedWithRoom() As Boolean Implements IMeetingFacilityRoom.IsOrderAssociatedWithRoom
    Throw New NotImplementedException(" IsOrderAssociatedWithRoom is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

  Public Overridable Function IsProductAssociatedWithRoom() As Boolean Implements IMeetingFacilityRoom.IsProductAssociatedWithRoom
    Throw New NotImplementedException(" IsProductAssociatedWithRoom is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

#Region "GetPropertyDescriptors"

  ''' <summary>
  ''' Builds the property descriptors for this type, ordered for binding, without needing an
  ''' instance.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim colPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection
    Dim staticAtts(0) As System.Attribute
    ' A bound of 15 gives sixteen slots, 0 through 15, one for each name listed below. Adding a
    ' name means raising this bound as well.
    Dim propertyList(15) As String

    propertyList(0) = "FacilityMasterCustomer"
    propertyList(1) = "FacilitySubCustomer"
    propertyList(2) = "Description"
    propertyList(3) = "RoomTypeCode"
    propertyList(4) = "Length"
    propertyList(5) = "Width"
    propertyList(6) = "Comments"
    propertyList(7) = "AddedBy"
    propertyList(8) = "AddedOn"
    propertyList(9) = "ChangedBy"
    propertyList(10) = "ChangedOn"
    propertyList(11) = "ConcurrencyId"
    propertyList(12) = "FacilityRoomId"
    propertyList(13) = "DefaultSetUpTime"
    propertyList(14) = "DefaultBreakDownTime"
    propertyList(15) = "EnforceConflictCheckFlag"
    staticAtts(0) = New System.ComponentModel.BindableAttribute(True)

    ' The concrete type is resolved from the interface through App.GetAPITypeForInterface. The
    ' Bindable(True) attribute array is passed along with it to the type cache.
    colPropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMeetingFacilityRoom)), staticAtts)
    ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in array
    ' order, then sorts the rest alphabetically. RoomCapacities, RoomSquareArea and Visible are
    ' not listed, so they follow FacilityRoomId through EnforceConflictCheckFlag.
    Return colPropertyDescriptors.Sort(propertyList)
  End Function

#End Region

End Class
End Namespace
