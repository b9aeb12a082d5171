Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Utilities
Imports CALNENIX.CONSTANT
Imports CALNENIX.CONSTANT.MODEL

Namespace ApplicationInfo

#Region "ApplicationInterfaceParameter Business Object"

''' <summary>
''' Row-backed values go through Getter and Setter by name. Comments, Subsystem and the three value
''' components are held in plain fields instead and are left out of the descriptor list below.
''' </summary>
<Serializable, Description("Application Interface Parameter")> _
Public Class ApplicationInterfaceParameter
    Inherits BusinessObject
    Implements IApplicationInterfaceParameter


#Region "Public Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the object inside Container with no DataRow supplied.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema as ISchema)
        Mybase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; restoring state is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The type of the collection that holds this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Must name the collection type that holds these objects.
            Return GetType(ApplicationInterfaceParameters)
        End Get
    End Property

    ''' <summary>
    ''' A String value property that identifies the Organization ID.
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements IApplicationInterfaceParameter.OrganizationId
	Get 
		Return CType(Me.Getter("OrganizationId"),String)
	End Get
	Set
		Me.Setter("OrganizationId", Value)
	End Set
    End Property

    ''' <summary>
    ''' A String value property that identifies the Organization Unit ID.
    ''' </summary>
    Public Overridable Property OrganizationUnitId As String Implements IApplicationInterfaceParameter.OrganizationUnitId
	Get 
		Return CType(Me.Getter("OrganizationUnitId"),String)
	End Get
	Set
		Me.Setter("OrganizationUnitId", Value)
	End Set
    End Property

    ''' <summary>
    ''' A String value property that identifies the Parameter Name.
    ''' </summary>
    Public Overridable Property ParameterName As String Implements IApplicationInterfaceParameter.ParameterName
	Get 
		Return CType(Me.Getter("ParameterName"),String)
	End Get
	Set
		Me.Setter("ParameterName", Value)
	End Set
    End Property

    ''' <summary>
    ''' A String value property that identifies the Parameter value.
    ''' </summary>
    Public Overridable Property ParameterValue As String Implements IApplicationInterfaceParameter.ParameterValue
	Get 
		Return CType(Me.Getter("ParameterValue"),String)
	End Get
	Set
		Me.Setter("ParameterValue", Value)
	End Set
    End Property

    ''' <summary>
    ''' A String value property that identifies the  person who added the record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IApplicationInterfaceParameter.AddedBy
	Get 
		Return CType(Me.Getter("AddedBy"),String)
	End Get
    End Property

    ''' <summary>
    ''' A DateTime value property that identifies the date the record was added.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As DateTime Implements IApplicationInterfaceParameter.AddedOn
	Get 
		' CType turns a Nothing from Getter into Date's default value rather than failing; a value
		' that cannot convert throws InvalidCastException.
		Return CType(Me.Getter("AddedOn"),Date)
	End Get
    End Property

    ''' <summary>
    ''' A String value property that identifies the name of the person who last modified the record.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationInterfaceParameter.ChangedBy
	Get 
		Return CType(Me.Getter("ChangedBy"),String)
	End Get
    End Property

    ''' <summary>
    ''' A DateTime value property that identifies the date the record was last modified.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements IApplicationInterfaceParameter.ChangedOn
	Get 
		' Same conversion rule as AddedOn: Nothing becomes Date's default value.
		Return CType(Me.Getter("ChangedOn"),Date)
	End Get
    End Property

    ''' <summary>
    ''' A long value property that identifies concurrency ID
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationInterfaceParameter.ConcurrencyId
	Get 
		' A Nothing from Getter comes back as 0.
		Return CType(Me.Getter("ConcurrencyId"),Long)
	End Get
    End Property

    ''' <summary>
    ''' A String value property that identifies Interface Name.
    ''' </summary>
    Public Overridable Property InterfaceName As String Implements IApplicationInterfaceParameter.InterfaceName
	Get 
		Return CType(Me.Getter("InterfaceName"),String)
	End Get
	Set
		Me.Setter("InterfaceName", Value)
	End Set
    End Property

    ''' <summary>
    ''' List of comments for the parameter.
    ''' </summary>
    Public Overridable ReadOnly Property ParameterComments As IApplicationInterfaceParameterCommentes Implements IApplicationInterfaceParameter.ParameterComments
	Get 
		' No setter: callers get the list from Getter and cannot replace it through this property.
		Return CType(Me.Getter("ParameterComments"),IApplicationInterfaceParameterCommentes)
	End Get
    End Property

    ''' <summary>
    ''' A String value property that identifies parameter Comments.
    ''' </summary>
    Public Overridable Property Comments As String Implements IApplicationInterfaceParameter.Comments
    Get
        Return _Comments
    End Get
    Set(ByVal Value As String)
        _Comments = Value
    End Set
End Property
''' <summary>
''' Friend, so code in the same assembly can set it without going through the property. It starts as
''' an empty string rather than Nothing.
''' </summary>
Friend _Comments As String = string.Empty


    ''' <summary>
    ''' A String value property that identifies the Subsystem.
    ''' </summary>
    Public Overridable Property Subsystem As String Implements IApplicationInterfaceParameter.Subsystem
    Get
        Return _Subsystem
    End Get
    Set(ByVal Value As String)
        _Subsystem = Value
    End Set
End Property
Friend _Subsystem As String = string.Empty


    ''' <summary>
    ''' A Boolean value property that indicates whether or not the property value is encrypted.
    ''' </summary>
    Public Overridable Property EncryptedFlag As Boolean Implements IApplicationInterfaceParameter.EncryptedFlag
	Get 
		' A Nothing from Getter reads as False, so an unset flag looks the same as not encrypted.
		Return CType(Me.Getter("EncryptedFlag"),Boolean)
	End Get
	Set
		Me.Setter("EncryptedFlag", Value)
	End Set
    End Property

    ''' <summary>
    ''' a string value for component 1
    ''' </summary>
    Public Overridable Property ParameterValueComponent1 As String Implements IApplicationInterfaceParameter.ParameterValueComponent1
    Get
        Return _ParameterValueComponent1
    End Get
    Set(ByVal Value As String)
        _ParameterValueComponent1 = Value
    End Set
End Property
Friend _ParameterValueComponent1 As String = string.Empty


    ''' <summary>
    ''' a string value for component 2
    ''' </summary>
    Public Overridable Property ParameterValueComponent2 As String Implements IApplicationInterfaceParameter.ParameterValueComponent2
    Get
        Return _ParameterValueComponent2
    End Get
    Set(ByVal Value As String)
        _ParameterValueComponent2 = Value
    End Set
End Property
Friend _ParameterValueComponent2 As String = string.Empty


    ''' <summary>
    ''' a string value for component 3
    ''' </summary>
    Public Overridable Property ParameterValueComponent3 As String Implements IApplicationInterfaceParameter.ParameterValueComponent3
    Get
        Return _ParameterValueComponent3
    End Get
    Set(ByVal Value As String)
        _ParameterValueComponent3 = Value
    End Set
End Property
Friend _ParameterValueComponent3 As String = string.Empty


#End Region

#Region "Public Shared"

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The bound 10 gives eleven slots, and VB requires the initializer to fill them exactly,
        ' so adding or removing a name means changing the bound as well. The order of names here
        ' is the order passed to Sort.
        Dim Filters() As String = New String(10) {"OrganizationId", "OrganizationUnitId", "ParameterName", "ParameterValue", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "InterfaceName", "EncryptedFlag"}
        ' Only properties marked Bindable(True) are returned, taken from the type App maps the
        ' interface to rather than from this class directly, then ordered by Filters.
        PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationInterfaceParameter)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(Filters)
    End Function

#End Region

End Class

#End Region

End Namespace
