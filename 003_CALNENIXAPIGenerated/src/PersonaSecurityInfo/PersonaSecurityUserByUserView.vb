' Exposes one read-only row of a persona security user view as a bindable business object. Every
' property reads its value from the inherited Getter by field name and casts it to the declared
' type, so the class keeps no fields of its own and all data lives in the base BusinessObject,
' whichever constructor filled it. The constructors only forward a container, row, schema or
' serialized state to the base class. The shared PropertyDescriptors function publishes the
' bindable properties in a fixed display order, and ContainerType names the list type that holds
' these rows.
Imports CALNENIX.API.Core
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
  <Serializable()> _
<System.ComponentModel.Description("Persona Security User By User")> _
Public Class PersonaSecurityUserByUserView

  Inherits BusinessObject
  Implements IPersonaSecurityUserByUserView

#Region " Construction "

  ''' <summary>
  ''' Creates an instance with no container, row or schema, leaving the starting state to the base
  ''' class.
  ''' </summary>
  Public Sub New()
    MyBase.new()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing as the row, so the object joins the container without data from a DataRow.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    ' Hands both the container and the DataRow to the base class; the properties below read only
    ' through the base class's Getter.
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that goes with the Serializable attribute; it forwards info and
  ''' context so the base class can restore the state.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Tells code working with the base type which list class holds rows of this view; it must stay
  ''' in step with that list type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityUserByUserViewList)
    End Get
  End Property

  ''' <summary>
  ''' The field name string passed to Getter is not checked by the compiler, so it must match the
  ''' data source and the names in PropertyDescriptors exactly.
  ''' </summary>
  Public Overridable ReadOnly Property UserId() As String Implements IPersonaSecurityUserByUserView.UserId
    Get
      Return CType(Getter("UserId"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property UserName() As String Implements IPersonaSecurityUserByUserView.UserName
    Get
      Return CType(Getter("UserName"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property Description() As String Implements IPersonaSecurityUserByUserView.Description
    Get
      Return CType(Getter("Description"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IPersonaSecurityUserByUserView.ActiveFlag
    Get
      ' In VB, CType of Nothing to Boolean gives False, so a Nothing from Getter reads as False
      ' here and in the other flag properties.
      Return CType(Getter("ActiveFlag"), Boolean)
    End Get
  End Property

  Public Overridable ReadOnly Property LastLoginDatetime() As DateTime Implements IPersonaSecurityUserByUserView.LastLoginDatetime
    Get
      ' If Getter returns Nothing the cast yields DateTime.MinValue, so an unset date cannot be
      ' told apart from that minimum value.
      Return CType(Getter("LastLoginDatetime"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property LastLogoutDatetime() As DateTime Implements IPersonaSecurityUserByUserView.LastLogoutDatetime
    Get
      Return CType(Getter("LastLogoutDatetime"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property SegmentControlFlag() As Boolean Implements IPersonaSecurityUserByUserView.SegmentControlFlag
    Get
      Return CType(Getter("SegmentControlFlag"), Boolean)
    End Get
  End Property

  Public Overridable ReadOnly Property LanguageCode() As String Implements IPersonaSecurityUserByUserView.LanguageCode
    Get
      Return CType(Getter("LanguageCode"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property SuperUserFlag() As Boolean Implements IPersonaSecurityUserByUserView.SuperUserFlag
    Get
      Return CType(Getter("SuperUserFlag"), Boolean)
    End Get
  End Property

  Public Overridable ReadOnly Property BroadcastUserId() As String Implements IPersonaSecurityUserByUserView.BroadcastUserId
    Get
      Return CType(Getter("BroadcastUserId"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property BroadcastPassword() As String Implements IPersonaSecurityUserByUserView.BroadcastPassword
    Get
      Return CType(Getter("BroadcastPassword"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property EmailAddress() As String Implements IPersonaSecurityUserByUserView.EmailAddress
    Get
      Return CType(Getter("EmailAddress"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ReplyToEmailAddress() As String Implements IPersonaSecurityUserByUserView.ReplyToEmailAddress
    Get
      Return CType(Getter("ReplyToEmailAddress"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property FaxEmailAddress() As String Implements IPersonaSecurityUserByUserView.FaxEmailAddress
    Get
      Return CType(Getter("FaxEmailAddress"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property FaxName() As String Implements IPersonaSecurityUserByUserView.FaxName
    Get
      Return CType(Getter("FaxName"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property PasswordChangeReqFlag() As Boolean Implements IPersonaSecurityUserByUserView.PasswordChangeReqFlag
    Get
      Return CType(Getter("PasswordChangeReqFlag"), Boolean)
    End Get
  End Property

  Public Overridable ReadOnly Property LastPasswordChangeDate() As DateTime Implements IPersonaSecurityUserByUserView.LastPasswordChangeDate
    Get
      Return CType(Getter("LastPasswordChangeDate"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityUserByUserView.AddedBy
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As DateTime Implements IPersonaSecurityUserByUserView.AddedOn
    Get
      Return CType(Getter("AddedOn"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityUserByUserView.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IPersonaSecurityUserByUserView.ChangedOn
    Get
      Return CType(Getter("ChangedOn"), System.DateTime)
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityUserByUserView.ConcurrencyId
    Get
      ' The value is cast to Int64 to match the Long return type, keeping its full 64-bit range.
      Return CType(Getter("ConcurrencyId"), System.Int64)
    End Get
  End Property

  ''' <summary>
  ''' Returns the code object itself; the matching String property reads the same field in text
  ''' form.
  ''' </summary>
  Public Overridable ReadOnly Property OrganizationUnitId() As CALNENIX.API.Core.ICode Implements IPersonaSecurityUserByUserView.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  Public ReadOnly Property OrganizationUnitIdString() As String Implements IPersonaSecurityUserByUserView.OrganizationUnitIdString
    Get
      ' Reads the same OrganizationUnitId field as the property above but passes True as a second
      ' Getter argument and casts to String instead of ICode.
      Return CType(Getter("OrganizationUnitId", True), String)
    End Get
  End Property

  Public Overridable ReadOnly Property OrganizationId() As CALNENIX.API.Core.ICode Implements IPersonaSecurityUserByUserView.OrganizationId
    Get
      Return CType(Getter("OrganizationId"), CALNENIX.API.Core.ICode)
    End Get
  End Property

  Public ReadOnly Property OrganizationIdString() As String Implements IPersonaSecurityUserByUserView.OrganizationIdString
    Get
      ' Same pattern as OrganizationUnitIdString: the OrganizationId field read with True and cast
      ' to String.
      Return CType(Getter("OrganizationId", True), String)
    End Get
  End Property

  Public Overridable ReadOnly Property NetworkId() As String Implements IPersonaSecurityUserByUserView.NetworkId
    Get
      Return CType(Getter("NetworkId"), String)
    End Get
  End Property

#End Region

#Region " PropertyDescriptors "

  ''' <summary>
  ''' Shared, so binding code can get the descriptors without creating an instance.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim ReturnValue As System.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are inclusive, so SortNames(24) holds 25 names, indexes 0 to 24. That is one
    ' per property except the two String variants of the code fields.
    Dim SortNames(24) As String
    SortNames(0) = "UserId"
    SortNames(1) = "UserName"
    SortNames(2) = "Description"
    SortNames(3) = "ActiveFlag"
    SortNames(4) = "LastLoginDatetime"
    SortNames(5) = "LastLogoutDatetime"
    SortNames(6) = "SegmentControlFlag"
    SortNames(7) = "LanguageCode"
    SortNames(8) = "SuperUserFlag"
    SortNames(9) = "BroadcastUserId"
    SortNames(10) = "BroadcastPassword"
    SortNames(11) = "EmailAddress"
    SortNames(12) = "ReplyToEmailAddress"
    SortNames(13) = "FaxEmailAddress"
    SortNames(14) = "FaxName"
    SortNames(15) = "PasswordChangeReqFlag"
    SortNames(16) = "LastPasswordChangeDate"
    SortNames(17) = "AddedBy"
    SortNames(18) = "AddedOn"
    SortNames(19) = "ChangedBy"
    SortNames(20) = "ChangedOn"
    SortNames(21) = "ConcurrencyId"
    SortNames(22) = "OrganizationUnitId"
    SortNames(23) = "OrganizationId"
    SortNames(24) = "NetworkId"
    ' This one-element array is the filter for GetProperties, so only properties marked
    ' Bindable(True) are returned.
    Dim Attributes(0) As Attribute
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' Descriptors come from the API type that App maps to the interface, not necessarily from this
    ' class.
    ReturnValue = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityUserByUserView)), Attributes)
    ' PropertyDescriptorCollection.Sort puts the named properties first in SortNames order and
    ' sorts any others after them alphabetically. Names with no matching property are skipped.
    Return ReturnValue.Sort(SortNames)
  End Function

#End Region

End Class
End Namespace
