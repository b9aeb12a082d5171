Imports CALNENIX.API.Core
Imports CALNENIX.API.FacilityInfo
Imports System.ComponentModel

Namespace FacilityInfo

''' <summary>
''' A facility order detail option.
''' </summary>
<Serializable()>
<Description("Facility Order Detail Option")>
Public Class FacilityOrderDetailOption
    Inherits BusinessObject
    Implements IFacilityOrderDetailOption

    Public Sub New()
    MyBase.New()
    End Sub
    
    Public Sub New(Container As IBusinessObjectCollection)
        ' No data row is passed, so the object is tied to its collection without any stored values
        ' yet.
        MyBase.New(Container, Nothing)
    End Sub
    
    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    
    
    ''' <summary>
    ''' This lets the Serializable class be rebuilt from a serialization stream. All of the state is
    ''' handed to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' This tells the framework which collection type holds these options.
            Return GetType(FacilityOrderDetailOptions)
        End Get
    End Property
    
        
    ''' <summary>
    ''' The ID for the record
    ''' </summary>
    Public Overridable Property FacilityOrderDetailOptionId As Long Implements IFacilityOrderDetailOption.FacilityOrderDetailOptionId
        Get
            Return CType(Getter("FacilityOrderDetailOptionId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FacilityOrderDetailOptionId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The order number
    ''' </summary>
    Public Overridable Property OrderNumber As String Implements IFacilityOrderDetailOption.OrderNumber
        Get
            Return CType(Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The order line number for which this option can be applied.
    ''' </summary>
    Public Overridable Property OrderLineNumber As Integer Implements IFacilityOrderDetailOption.OrderLineNumber
        Get
            Return CType(Getter("OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The requirement code that this option is aimed at
    ''' </summary>
    Public Overridable Property RequirementCode As ICode Implements IFacilityOrderDetailOption.RequirementCode
        Get
            Return CType(Getter("RequirementCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("RequirementCode", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The requirement code that this option is aimed at
    ''' </summary>
    Public Property RequirementCodeString As String
        Get
            ' This reads the same "RequirementCode" field as the ICode property. Passing True
            ' makes the store give back a value that casts to String.
            Return CType(Getter("RequirementCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The new code is looked up through the list on the current RequirementCode object, so
            ' this setter relies on that object already being present. An unset code fails here
            ' instead of resolving the string.
            Me.RequirementCode = Me.RequirementCode.List(Value).ToCodeObject()
        End Set
    End Property
    
    ''' <summary>
    ''' The requirement subcode that this option is aimed at
    ''' </summary>
    Public Overridable Property RequirementSubcode As ICode Implements IFacilityOrderDetailOption.RequirementSubcode
        Get
            Return CType(Getter("RequirementSubcode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("RequirementSubcode", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The requirement subcode that this option is aimed at
    ''' </summary>
    Public Property RequirementSubcodeString As String
        Get
            ' This reads the same "RequirementSubcode" field as the ICode property, with True
            ' asking for the String form.
            Return CType(Getter("RequirementSubcode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The new subcode is looked up through the list on the current RequirementSubcode
            ' object, so that object must already be present before a string is assigned.
            Me.RequirementSubcode = Me.RequirementSubcode.List(Value).ToCodeObject()
        End Set
    End Property
    
    ''' <summary>
    ''' Any comments about the option
    ''' </summary>
    Public Overridable Property Comments As String Implements IFacilityOrderDetailOption.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The user name of the person who created this record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IFacilityOrderDetailOption.AddedBy
        Get
            ' The audit fields below have no setter. Their values only come from the field store.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    
    ''' <summary>
    ''' The date this record was created.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements IFacilityOrderDetailOption.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
    
    ''' <summary>
    ''' The user name of the person who last updated this record.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IFacilityOrderDetailOption.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    
    ''' <summary>
    ''' The date this record was last updated.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements IFacilityOrderDetailOption.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
    
    ''' <summary>
    ''' A property maintained by the system to manage concurrent usage.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFacilityOrderDetailOption.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property
    
    ''' <summary>
    ''' The number of this item to be ordered
    ''' </summary>
    Public Overridable Property Quantity As Long Implements IFacilityOrderDetailOption.Quantity
        Get
            ' CType turns a Nothing from the store into 0 here. An unset quantity cannot be told
            ' apart from a real zero.
            Return CType(Getter("Quantity"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("Quantity", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The date the item is to be loaned or leased
    ''' </summary>
    Public Overridable Property OptionBeginDate As Date Implements IFacilityOrderDetailOption.OptionBeginDate
        Get
            ' If the store returns Nothing, CType yields Date.MinValue rather than failing. The
            ' same holds for the other Date fields.
            Return CType(Getter("OptionBeginDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("OptionBeginDate", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The date the item is to be returned or the lease is complete
    ''' </summary>
    Public Overridable Property OptionEndDate As Date Implements IFacilityOrderDetailOption.OptionEndDate
        Get
            Return CType(Getter("OptionEndDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("OptionEndDate", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The setup date for the item if temporary
    ''' </summary>
    Public Overridable Property SetupDate As Date Implements IFacilityOrderDetailOption.SetupDate
        Get
            Return CType(Getter("SetupDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("SetupDate", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The teardown date for the item if temporary
    ''' </summary>
    Public Overridable Property TeardownDate As Date Implements IFacilityOrderDetailOption.TeardownDate
        Get
            Return CType(Getter("TeardownDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("TeardownDate", Value)
        End Set
    End Property
    
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim AttributeArray(0) As Attribute
            ' The upper bound of 15 gives 16 slots, one per name below. A new bindable property
            ' needs both a larger bound and a new entry.
            Dim PropertyList(15) as String
            
            PropertyList(0) = "FacilityOrderDetailOptionId"
            PropertyList(1) = "OrderNumber"
            PropertyList(2) = "OrderLineNumber"
            PropertyList(3) = "RequirementCode"
            PropertyList(4) = "RequirementSubcode"
            PropertyList(5) = "Comments"
            PropertyList(6) = "AddedBy"
            PropertyList(7) = "AddedOn"
            PropertyList(8) = "ChangedBy"
            PropertyList(9) = "ChangedOn"
            PropertyList(10) = "ConcurrencyId"
            PropertyList(11) = "Quantity"
            PropertyList(12) = "OptionBeginDate"
            PropertyList(13) = "OptionEndDate"
            PropertyList(14) = "SetupDate"
            PropertyList(15) = "TeardownDate"
            AttributeArray(0) = new BindableAttribute(True)
            ' Only properties marked Bindable(True) are returned. The lookup goes through the API
            ' type registered for the interface rather than this class directly.
            Dim Result = CType(Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFacilityOrderDetailOption)), AttributeArray),System.ComponentModel.PropertyDescriptorCollection)

            ' Bound columns follow this list's order, so each entry must match a property name
            ' exactly.
            Return Result.Sort(PropertyList)
    End Function

End Class
End Namespace
