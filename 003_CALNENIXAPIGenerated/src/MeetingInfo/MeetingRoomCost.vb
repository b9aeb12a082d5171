' Holds one meeting room cost record: customer identifiers, room, configuration and currency
' codes, an effective date range, a cost amount and audit fields. Each property reads and writes
' through the inherited Getter and Setter, keyed by field name, so the values live in the base
' object and not in fields here. Code-valued fields come in pairs: an ICode property, and a String
' property that reads the code as text and writes by looking the text up through the current code.
' The shared PropertyDescriptors function returns bindable property descriptors in a fixed order
' for data binding.
Imports CALNENIX.API.Core

Namespace MeetingInfo

  <Serializable()> _
  <System.ComponentModel.Description("Meeting Room Cost")> _
  Public Class MeetingRoomCost
    Inherits BusinessObject
    Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost

    ''' <summary>
    ''' Backs IsCurrent and is assignable only from within this assembly; unlike the other
    ''' properties it is not read through Getter and is absent from the sort order list.
    ''' </summary>
    Friend _IsCurrent As Boolean

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object joins the container without any backing data row.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; restoring the state is left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Tells the base which collection type holds instances of this object.
        Return GetType(MeetingRoomCosts)
      End Get
    End Property

    Public Overridable Property [FacilityMasterCustomer]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.FacilityMasterCustomer
      Get
        Return Getter("FacilityMasterCustomer")
      End Get
      Set (ByVal Value As System.String)
        ' The key string must match the field name Getter reads, or reads and writes would target
        ' different fields.
        Setter("FacilityMasterCustomer", Value)
      End Set
    End Property

    Public Overridable Property [FacilitySubCustomer]() As System.Int32 Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.FacilitySubCustomer
      Get
        Return Getter("FacilitySubCustomer")
      End Get
      Set (ByVal Value As System.Int32)
        Setter("FacilitySubCustomer", Value)
      End Set
    End Property

    Public Overridable Property [ConfigurationCode]() As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.ConfigurationCode
      Get
        Return CType(Getter("ConfigurationCode"), ICode)
      End Get
      Set (ByVal Value As ICode)
        Setter("ConfigurationCode", Value)
      End Set
    End Property

    <System.ComponentModel.Description("ConfigurationCode")> _
    Public Property [ConfigurationCodeString]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.ConfigurationCodeString
      Get
        ' The True argument makes Getter return the code as text, cast to String, instead of the
        ' ICode object that ConfigurationCode returns.
        Return CType(Getter("ConfigurationCode", True), System.String)
      End Get
      Set (ByVal Value As System.String)
        ' Calls List on the ConfigurationCode currently held, so a code object must already be
        ' present before text can be assigned. The match for Value is converted to a code object
        ' and assigned through the ICode property, which means it reaches Setter like any other
        ' write.
        ConfigurationCode = ConfigurationCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property [EffectiveBeginDate]() As System.DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.EffectiveBeginDate
      Get
        Return Getter("EffectiveBeginDate")
      End Get
      Set (ByVal Value As System.DateTime)
        Setter("EffectiveBeginDate", Value)
      End Set
    End Property

    Public Overridable Property [EffectiveEndDate]() As System.DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.EffectiveEndDate
      Get
        Return Getter("EffectiveEndDate")
      End Get
      Set (ByVal Value As System.DateTime)
        Setter("EffectiveEndDate", Value)
      End Set
    End Property

    Public Overridable Property [Cost]() As System.Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.Cost
      Get
        Return Getter("Cost")
      End Get
      Set (ByVal Value As System.Decimal)
        Setter("Cost", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields, from AddedBy through ConcurrencyId, have no setters. Their values can only
    ''' come from the underlying data.
    ''' </summary>
    Public Overridable ReadOnly Property [AddedBy]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property [AddedOn]() As System.DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property [ChangedBy]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property [ChangedOn]() As System.DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property [ConcurrencyId]() As System.Int64 Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    Public Overridable Property [FacilityRoomId]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.FacilityRoomId
      Get
        Return Getter("FacilityRoomId")
      End Get
      Set (ByVal Value As System.String)
        Setter("FacilityRoomId", Value)
      End Set
    End Property

    Public Overridable Property [CurrencyCode]() As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), ICode)
      End Get
      Set (ByVal Value As ICode)
        Setter("CurrencyCode", Value)
      End Set
    End Property

    <System.ComponentModel.Description("CurrencyCode")> _
    Public Property [CurrencyCodeString]() As System.String Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.CurrencyCodeString
      Get
        Return CType(Getter("CurrencyCode", True), System.String)
      End Get
      Set (ByVal Value As System.String)
        ' Follows the same lookup as ConfigurationCodeString, so an existing CurrencyCode object
        ' is needed before text can be assigned.
        CurrencyCode = CurrencyCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property [IsCurrent]() As System.Boolean Implements CALNENIX.API.MeetingInfo.IMeetingRoomCost.IsCurrent
      Get
        Return _IsCurrent
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Gives the order the descriptors are sorted into. IsCurrent and the String variants of the
      ' code fields are not listed.
      Dim _sortOrder() As String = {"FacilityMasterCustomer", "FacilitySubCustomer", "ConfigurationCode", "EffectiveBeginDate", "EffectiveEndDate", "Cost", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "FacilityRoomId", "CurrencyCode"}

      Dim _attributes(0) As Attribute
      ' Passed to GetProperties as the attribute filter, which selects properties marked
      ' Bindable(True).
      _attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' Describes the type App maps to IMeetingRoomCost, which is not necessarily MeetingRoomCost
      ' itself, and then sorts the result by _sortOrder.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomCost)), _attributes).Sort(_sortOrder)

    End Function

  End Class

End Namespace
