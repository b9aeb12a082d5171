' Represents one room schedule option record as a business object whose typed properties read and
' write named fields through the base class's Getter and Setter. Each getter converts the stored
' value with CLng, CDate, CStr or CType. The two code fields also have string forms that resolve
' text through the current code's list. Constructors forward to the base for new, container-owned,
' row-backed, schema-based or deserialized instances, and PropertyDescriptors exposes the bindable
' properties in a fixed order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FacilityInfo
<System.Serializable()>
<System.ComponentModel.Description("Facility Room Schedule Option")> _
Public Class FacilityRoomScheduleOption
    Inherits BusinessObject
    Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption
    ''' <summary>
    ''' Parameterless form with no container or row, for building an instance before it joins a
    ''' collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object belongs to the container but has no backing
        ' data row yet.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Binds the object to an existing data row, so the getters below read that row's values
        ' through the base class.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor, not for public use.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type that holds items of this class, so the base class can tell which
    ''' container this object belongs in.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CALNENIX.API.Generated.FacilityInfo.FacilityRoomScheduleOptions)
        End Get
    End Property

#Region " Properties "

    Public Overridable Property FacilityRoomScheduleOptionId() As Int64 Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.FacilityRoomScheduleOptionId
        Get
            ' The stored value is converted with CLng, so whatever Getter returns for this field
            ' must convert to a 64-bit integer.
            Return CLng(Getter("FacilityRoomScheduleOptionId"))
        End Get
        Set(value As Int64)
            Setter("FacilityRoomScheduleOptionId", value)
        End Set
    End Property

    Public Overridable Property MeetingRoomScheduleMasterId() As Int64 Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.MeetingRoomScheduleMasterId
        Get
            Return CLng(Getter("MeetingRoomScheduleMasterId"))
        End Get
        Set(value As Int64)
            Setter("MeetingRoomScheduleMasterId", value)
        End Set
    End Property

    Public Overridable Property RequirementCode() As ICode Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.RequirementCode
        Get
            Dim result = Getter("RequirementCode")
            ' CType keeps Nothing as Nothing, so an unset code comes back as Nothing rather than
            ' failing here.
            Return CType(result, ICode)
        End Get
        Set(value As ICode)
            Setter("RequirementCode", value)
        End Set
    End Property

    Public Property RequirementCodeString() As String
        Get
            ' Reads the same field as RequirementCode, with True as Getter's second argument, and
            ' converts the result with CStr.
            Return CStr(Getter("RequirementCode", True))
        End Get
        Set(value As String)
            ' The text is looked up in the List of the current RequirementCode value, and the
            ' match is turned into a code object. It is then assigned through the RequirementCode
            ' setter, so it takes the same Setter path as a direct code assignment.
            RequirementCode = RequirementCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property RequirementSubcode() As ICode Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.RequirementSubcode
        Get
            Return CType(Getter("RequirementSubcode"), ICode)
        End Get
        Set(value As ICode)
            Setter("RequirementSubcode", value)
        End Set
    End Property

    Public Property RequirementSubcodeString() As String
        Get
            Return CStr(Getter("RequirementSubcode", True))
        End Get
        Set(value As String)
            ' Mirrors RequirementCodeString, resolving the text against the current subcode's
            ' list.
            RequirementSubcode = RequirementSubcode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property Quantity() As Int64 Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.Quantity
        Get
            Return CLng(Getter("Quantity"))
        End Get
        Set(value As Int64)
            Setter("Quantity", value)
        End Set
    End Property

    Public Overridable Property OptionStartDate() As DateTime Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.OptionStartDate
        Get
            ' CDate converts the stored value, so the field must hold something convertible to a
            ' date.
            Return CDate(Getter("OptionStartDate"))
        End Get
        Set(value As DateTime)
            Setter("OptionStartDate", value)
        End Set
    End Property

    Public Overridable Property OptionEndDate() As DateTime Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.OptionEndDate
        Get
            Return CDate(Getter("OptionEndDate"))
        End Get
        Set(value As DateTime)
            Setter("OptionEndDate", value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(value As String)
            Setter("Comments", value)
        End Set
    End Property

    ''' <summary>
    ''' Audit fields have getters only here, so callers cannot set them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Exposed read-only and listed with the other bindable properties.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

#End Region

    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Must equal the number of names assigned below. Dim props(NUM_PROPS - 1) gives indices 0
        ' to 12, which is 13 slots, one for each name.
        Const NUM_PROPS = 13
        Dim props(NUM_PROPS - 1) As String
        ' A single-element array holding the one attribute used to filter properties.
        Dim attrs(0) As System.Attribute

        props(0) = "FacilityRoomScheduleOptionId"
        props(1) = "MeetingRoomScheduleMasterId"
        props(2) = "RequirementCode"
        props(3) = "RequirementSubcode"
        props(4) = "Quantity"
        props(5) = "OptionStartDate"
        props(6) = "OptionEndDate"
        props(7) = "Comments"
        props(8) = "AddedBy"
        props(9) = "AddedOn"
        props(10) = "ChangedBy"
        props(11) = "ChangedOn"
        props(12) = "ConcurrencyId"

        ' Only properties marked bindable are kept by the lookup below.
        attrs(0) = New System.ComponentModel.BindableAttribute(True)
        ' Maps the interface to its API type, takes that type's properties matching the bindable
        ' filter, and orders them by the props names, so the property order follows the list
        ' above.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption)), attrs).Sort(props)
    End Function

End Class
End Namespace
