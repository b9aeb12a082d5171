' Represents one application code security record. Each property reads and writes its value
' through the base Getter and Setter, keyed by the same names the collection's schema defines.
' ContainerType links the item back to ApplicationCodeSecurities. The audit and concurrency fields
' are exposed read-only. PropertyDescriptors gives binding tools the bindable properties in key
' order.
#Region " Option Statements "

Option Strict On
Option Explicit On
Option Infer Off

#End Region
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports System
Imports System.Data
Imports System.ComponentModel

#End Region
Namespace ApplicationInfo
    ''' <summary>
    ''' Represents a single application code security object.
    ''' </summary>
    <Serializable(), _
    ComponentModel.Description("Application Code Security")> _
    Public Class ApplicationCodeSecurity
        Inherits BusinessObject
        Implements IApplicationCodeSecurity


        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an item owned by a collection without a source DataRow; the three-argument form
        ''' passes a row as well.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Ties this item to ApplicationCodeSecurities as its collection type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ApplicationCodeSecurities)
            End Get
        End Property
        ''' <summary>
        ''' The string passed to Getter and Setter must equal the schema property Name, for example
        ''' "Subsystem"; renaming one side alone breaks the mapping.
        ''' </summary>
        Public Overridable Property Subsystem() As String Implements IApplicationCodeSecurity.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
            Set(Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property
        Public Overridable Property Type() As String Implements IApplicationCodeSecurity.Type
            Get
                Return CType(Getter("Type"), String)
            End Get
            Set(Value As String)
                Setter("Type", Value)
            End Set
        End Property
        Public Overridable Property Code As ICode Implements IApplicationCodeSecurity.Code
            Get
                Return CType(Getter("Code"), ICode)
            End Get
            Set(Value As ICode)
                Setter("Code", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text form of Code. The getter calls Getter with an extra True flag beside the property
        ''' name, and the setter goes through the Code object.
        ''' </summary>
        Public Property CodeString As String Implements IApplicationCodeSecurity.CodeString
            Get
                Return CType(Getter("Code", True), String)
            End Get
            Set(Value As String)
                ' Value is looked up in the List reached through the current Code object, and the
                ' resulting code object is assigned through the Code setter, so a Code must
                ' already be set before CodeString is assigned.
                Code = Code.List(Value).ToCodeObject
            End Set
        End Property
#Region "OrganizationId"
        Public Overridable Property OrganizationId() As String Implements IApplicationCodeSecurity.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
#End Region
#Region "OrganizationUnitId"
        Public Overridable Property OrganizationUnitId() As String Implements IApplicationCodeSecurity.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
#End Region
#Region "UserGroup"
        Public Overridable Property UserGroup() As String Implements IApplicationCodeSecurity.UserGroup
            Get
                Return CType(Getter("UserGroup"), String)
            End Get
            Set(Value As String)
                Setter("UserGroup", Value)
            End Set
        End Property
#End Region
#Region "AddedBy"
        ''' <summary>
        ''' The audit properties have no setter here; their values reach the item only through the
        ''' base getter.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationCodeSecurity.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get

        End Property
#End Region
#Region "AddedOn"
        Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationCodeSecurity.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get

        End Property
#End Region
#Region "ChangedBy"
        Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationCodeSecurity.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get

        End Property
#End Region
#Region "ChangedOn"
        ''' <summary>
        ''' ChangedOn is not required in the schema; if Getter returns Nothing, CType yields Date's
        ''' default value rather than failing.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationCodeSecurity.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get

        End Property
#End Region
#Region "ConcurrencyId"
        ''' <summary>
        ''' If Getter returns Nothing, CType yields 0, which is also the schema default for this
        ''' field.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationCodeSecurity.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get

        End Property
#End Region

        ''' <summary>
        ''' Takes the item type's properties marked Bindable(True) from App.TypeCache and sorts them
        ''' in the key order Subsystem, Type, Code, OrganizationId, OrganizationUnitId, UserGroup,
        ''' followed by the audit and concurrency fields. Any names not listed follow in the default
        ''' sort order.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IApplicationCodeSecurity)), New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {
"Subsystem",
"Type",
"Code",
"OrganizationId",
"OrganizationUnitId",
"UserGroup",
"AddedBy",
"AddedOn",
"ChangedBy",
"ChangedOn",
"ConcurrencyId"
})

        End Function
    End Class
End Namespace
