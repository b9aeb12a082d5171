' AbstractCall is a business object for one abstract call, and it stores nearly all its data in a
' named-field store that it reaches through the inherited Getter and Setter. Every typed property
' passes a fixed field name to these helpers and converts the Object result with CType, so the
' property name and the field name must stay identical. Four Friend fields are kept outside that
' store; this class never assigns them, so they read False and zero unless other code in the
' assembly sets them. The shared PropertyDescriptors call lists the bindable properties in a fixed
' display order.
Option Compare Binary
Option Explicit On
Option Strict On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.Data
Imports CALNENIX.API.AbstractInfo


Namespace AbstractInfo
    ''' <summary>
    ''' Serializable works with the info/context constructor below, which the runtime serializer
    ''' calls to rebuild the object.
    ''' </summary>
    <Serializable(),
    Description("Abstract Call")>
    Public Class AbstractCall
        Inherits BusinessObject
        Implements IAbstractCall


#Region " Local Variables "
        ''' <summary>
        ''' These four values are returned directly by their read-only properties and never pass
        ''' through Getter, so the field store does not track them.
        ''' </summary>
        Friend _IsCalledCanDelete As Boolean
        Friend _IsCanDelete As Boolean
        Friend _TotalCallSubmissions As Long
        Friend _TotalCallAcceptedSubmissions As Long
#End Region

#Region " Typed Constructors "
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' This overload passes Nothing for the row, so the base class gets a container but no
        ''' backing DataRow.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region " Serialization "
        ''' <summary>
        ''' The runtime serializer looks for this exact signature when it deserializes; removing it
        ''' breaks deserialization of the class.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Collection Type "
        ''' <summary>
        ''' The type returned here ties the object to its collection class, AbstractCalls.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                Return GetType(AbstractCalls)
            End Get
        End Property
#End Region

#Region " Foreign Contructors "

#End Region

#Region " Typed Properties "

        Public Overridable Property OrganizationId As String Implements IAbstractCall.OrganizationId
            Get
                ' Getter returns Object, and Option Strict On requires this explicit CType; a
                ' Nothing result stays Nothing for String properties.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IAbstractCall.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property AbstractCallCode As String Implements IAbstractCall.AbstractCallCode
            Get
                Return CType(Getter("AbstractCallCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AbstractCallCode", Value)
            End Set
        End Property

        Public Overridable Property Title As String Implements IAbstractCall.Title
            Get
                Return CType(Getter("Title"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Title", Value)
            End Set
        End Property

        Public Overridable Property Description As String Implements IAbstractCall.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' CallTypeCode holds an ICode object rather than a plain string; CallTypeCodeString below
        ''' is the string view of the same field.
        ''' </summary>
        Public Overridable Property CallTypeCode As ICode Implements IAbstractCall.CallTypeCode
            Get
                Return CType(Getter("CallTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CallTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property is neither Overridable nor part of IAbstractCall, and it is also left out
        ''' of the PropertyDescriptors order list.
        ''' </summary>
        Public Property CallTypeCodeString As String
            Get
                ' It uses the Getter overload with a second argument of True, and CStr turns that
                ' result into a string.
                Return CStr(Getter("CallTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' List is called on the current CallTypeCode value, so that value must not be
                ' Nothing before this setter runs, or the call throws; the code object it returns
                ' then goes through the typed setter.
                CallTypeCode = CallTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CallStartDate As DateTime Implements IAbstractCall.CallStartDate
            Get
                ' A Nothing from Getter becomes the default DateTime through CType, while a value
                ' of some other type makes the cast throw.
                Return CType(Getter("CallStartDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("CallStartDate", Value)
            End Set
        End Property

        Public Overridable Property CallEndDate As DateTime Implements IAbstractCall.CallEndDate
            Get
                Return CType(Getter("CallEndDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("CallEndDate", Value)
            End Set
        End Property

        Public Overridable Property PrimaryProductId As Long Implements IAbstractCall.PrimaryProductId
            Get
                ' As with the dates, a Nothing from Getter becomes 0 here.
                Return CType(Getter("PrimaryProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("PrimaryProductId", Value)
            End Set
        End Property

        Public Overridable Property PrimaryParentProduct As String Implements IAbstractCall.PrimaryParentProduct
            Get
                Return CType(Getter("PrimaryParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PrimaryParentProduct", Value)
            End Set
        End Property

        Public Overridable Property PrimaryProductCode As String Implements IAbstractCall.PrimaryProductCode
            Get
                Return CType(Getter("PrimaryProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PrimaryProductCode", Value)
            End Set
        End Property

        Public Overridable Property PrimaryProductSubsystem As String Implements IAbstractCall.PrimaryProductSubsystem
            Get
                Return CType(Getter("PrimaryProductSubsystem"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PrimaryProductSubsystem", Value)
            End Set
        End Property

        Public Overridable Property Comments As String Implements IAbstractCall.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields below have no setters, so callers can only read the values held in the
        ''' field store.
        ''' </summary>
        Public ReadOnly Overridable Property AddedOn As DateTime Implements IAbstractCall.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get

        End Property

        Public ReadOnly Overridable Property AddedBy As String Implements IAbstractCall.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get

        End Property

        Public ReadOnly Overridable Property ChangedOn As DateTime Implements IAbstractCall.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get

        End Property

        Public ReadOnly Overridable Property ChangedBy As String Implements IAbstractCall.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get

        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only and included in the descriptor order; writes to it happen
        ''' only outside this class.
        ''' </summary>
        Public ReadOnly Overridable Property ConcurrencyId As Long Implements IAbstractCall.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get

        End Property

        ''' <summary>
        ''' Related objects are read from the store by name and cast to their interface type, and
        ''' the cast throws if the stored object does not implement it.
        ''' </summary>
        Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements IAbstractCall.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property AbstractCallSubmissionTypes As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes Implements IAbstractCall.AbstractCallSubmissionTypes
            Get
                Return CType(Getter("AbstractCallSubmissionTypes"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes)
            End Get
        End Property

        Public Overridable ReadOnly Property VolunteerEvent As CALNENIX.API.VolunteerInfo.IVolunteerEvent Implements IAbstractCall.VolunteerEvent
            Get
                Return CType(Getter("VolunteerEvent"), CALNENIX.API.VolunteerInfo.IVolunteerEvent)
            End Get
        End Property

        ''' <summary>
        ''' These four properties return the Friend fields, not store values, so a new object
        ''' reports False and 0 until those fields are assigned.
        ''' </summary>
        Public Overridable ReadOnly Property IsCalledCanDelete() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCall.IsCalledCanDelete
            Get
                Return _IsCalledCanDelete
            End Get
        End Property
        Public Overridable ReadOnly Property IsCanDelete() As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractCall.IsCanDelete
            Get
                Return _IsCanDelete
            End Get
        End Property
        Public Overridable ReadOnly Property TotalCallSubmissions() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCall.TotalCallSubmissions
            Get
                Return _TotalCallSubmissions
            End Get
        End Property
        Public Overridable ReadOnly Property TotalCallAcceptedSubmissions() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCall.TotalCallAcceptedSubmissions
            Get
                Return _TotalCallAcceptedSubmissions
            End Get
        End Property

        ''' <summary>
        ''' ActiveFlag is read-only yet is listed last in the descriptor order.
        ''' </summary>
        Public Overridable ReadOnly Property ActiveFlag As Boolean Implements IAbstractCall.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property

#End Region

#Region " Override Properties "

#End Region

#Region " Static "

        ''' <summary>
        ''' Shadows hides the base class's shared method of the same name, so a call through
        ''' BusinessObject does not reach this one.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The upper bound 18 gives 19 slots, indexes 0 to 18, one per listed name; a new
            ' property in the order list needs this bound raised.
            Dim Order(18) As String
            ' The single attribute acts as a filter, so only properties marked Bindable(True) are
            ' returned.
            Dim Atts(0) As Attribute
            Order(0) = "OrganizationId"
            Order(1) = "OrganizationUnitId"
            Order(2) = "AbstractCallCode"
            Order(3) = "Title"
            Order(4) = "Description"
            Order(5) = "CallTypeCode"
            Order(6) = "CallStartDate"
            Order(7) = "CallEndDate"
            Order(8) = "PrimaryProductId"
            Order(9) = "PrimaryParentProduct"
            Order(10) = "PrimaryProductCode"
            Order(11) = "PrimaryProductSubsystem"
            Order(12) = "Comments"
            Order(13) = "AddedOn"
            Order(14) = "AddedBy"
            Order(15) = "ChangedOn"
            Order(16) = "ChangedBy"
            Order(17) = "ConcurrencyId"
            Order(18) = "ActiveFlag"
            Atts(0) = New BindableAttribute(True)
            ' Descriptors come from the type that App resolves for IAbstractCall, which need not
            ' be this class. Sort puts the 19 listed names first in array order, and any other
            ' property that passes the filter follows in alphabetical order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAbstractCall)), Atts).Sort(Order)
        End Function

#End Region

    End Class

End Namespace
