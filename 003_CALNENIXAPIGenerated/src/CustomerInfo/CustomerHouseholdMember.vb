' Represents one member of a customer household as a business object. Its persisted columns are
' read and written by name through the inherited Getter and Setter. A few display values (name,
' relationship and reciprocal codes, age, inactive status description, role display order and age
' year) live in Friend fields outside that column store, so code in the same assembly can fill
' them directly. The constructors forward to BusinessObject, which lets a member be built empty,
' inside a collection with or without a row, from a schema, or by deserialization.
' PropertyDescriptors hands the bindable properties to data binding in a fixed column order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core


Namespace CustomerInfo
<Serializable()> _
<System.ComponentModel.Description("Customer Hh Member")> _
Public Class CustomerHouseholdMember
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember

    ''' <summary>
    ''' These Friend fields are not columns, so Getter and Setter never touch them and they are not
    ''' among the names ordered in PropertyDescriptors.
    ''' </summary>
    Friend _MemberName As String = String.Empty
    Friend _RelationshipToHOHCode As String = String.Empty
    Friend _ReciprocalCode As String = String.Empty
    ''' <summary>
    ''' The value has only a getter, and nothing in this class parses it back to a number.
    ''' </summary>
    Friend _Age As String = String.Empty   ''string, since it one way conversion.
    ''' <summary>
    ''' Unlike the string fields above, this one has no initializer. Its property therefore returns
    ''' Nothing rather than an empty string until code in the assembly assigns it.
    ''' </summary>
    Friend _CustomerInactiveStatusCodeDesc As String
    ''' <summary>
    ''' This field and AgeYear read as 0 until they are assigned.
    ''' </summary>
    Friend _MemberRoleDisplayOrder As Integer
    Friend _AgeYear As Integer

#Region "  Constructors  "
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' The typed Nothing makes the call bind to the base constructor that takes a DataRow, so
        ' the member joins the collection without a row.
        MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization uses this constructor to rebuild the object, and the base class restores its
    ''' state from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds these members.
            Return GetType(CustomerHouseholdMembers)
        End Get
    End Property

#Region "  Property Functions  "
    ''' <summary>Surrogate key column.</summary>
    ''' <value>Max length = 0</value>
    Public Overridable Property CustomerHouseholdMemberId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.CustomerHouseholdMemberId
        Get
            Return CType(Getter("CustomerHouseholdMemberId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("CustomerHouseholdMemberId", Value)
        End Set
    End Property
    ''' <value>Max length = 20</value>
    Public Overridable Property CustomerHouseholdId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.CustomerHouseholdId
        Get
            Return CType(Getter("CustomerHouseholdId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CustomerHouseholdId", Value)
        End Set
    End Property
    ''' <value>Max length = 13</value>
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.MasterCustomerId
        Get

            Return CType(Getter("MasterCustomerId"), String)

        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    ''' <summary>Customer sub-accounts will be assigned a sequential number within the master customer account.  Each new customer that is added to the master account will get a sub-account assigned to it sequentially.  This will also identify the member.</summary>
    ''' <value>Max length = 0</value>
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)

        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property
    Public Overridable Property HouseholdRoleCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.HouseholdRoleCode
        Get
            Return CType(Getter("HouseholdRoleCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("HouseholdRoleCode", Value)
        End Set
    End Property
    Public Property HouseholdRoleCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.HouseholdRoleCodeString
        Get
            ' Passing True to Getter and casting to String reads the same HouseholdRoleCode column
            ' as text rather than as an ICode.
            Return CType(Getter("HouseholdRoleCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The text is looked up in the list owned by the current code object, and the matching
            ' code is stored through the HouseholdRoleCode setter. HouseholdRoleCode must
            ' therefore already be set, or this line has no list to search.
            Me.HouseholdRoleCode = Me.HouseholdRoleCode.List(Value).ToCodeObject
        End Set
    End Property
    ''' <summary>Default value = system date</summary>
    ''' <value>Max length = 0</value>
    Public Overridable Property BeginDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.BeginDate
        Get

            Return CType(Getter("BeginDate"), Date)

        End Get
        Set(ByVal Value As Date)
            Setter("BeginDate", Value)
        End Set
    End Property
    Public Overridable Property EndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.EndDate
        Get
            Return CType(Getter("EndDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property has no setter, so callers of this class cannot change the flag; its value
    ''' comes only from the underlying column.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get

    End Property
    ''' <summary>
    ''' The audit values here and below are read-only views of their columns.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get

    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <value>Max length = 0</value>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get

    End Property
    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.CustomerInfo
        Get
            Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get

    End Property
    Public Overridable ReadOnly Property MemberName() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.MemberName
        Get
            ' This returns the Friend field and not a column, so a row load by the base class does
            ' not fill it.
            Return _MemberName
        End Get

    End Property
    Public Overridable Property RelationshipToHOHCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.RelationshipToHOHCode
        Get
            Return _RelationshipToHOHCode
        End Get
        Set(value As String)
            ' The value is stored as given, with no check against a code list.
            _RelationshipToHOHCode = value
        End Set
    End Property
    Public Overridable Property ReciprocalCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.ReciprocalCode
        Get
            Return _ReciprocalCode
        End Get
        Set(value As String)
            _ReciprocalCode = value
        End Set
    End Property

    Public Overridable ReadOnly Property Age() As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.Age
        Get
            Return _Age
        End Get

    End Property

    Public Overridable ReadOnly Property CustomerInactiveStatusCodeDesc As String Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.CustomerInactiveStatusCodeDesc
        Get
            Return _CustomerInactiveStatusCodeDesc

        End Get

    End Property

    Public Overridable ReadOnly Property MemberRoleDisplayOrder() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.MemberRoleDisplayOrder
        Get
            Return _MemberRoleDisplayOrder
        End Get
    End Property
    Public Overridable ReadOnly Property AgeYear() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.AgeYear
        Get
            Return _AgeYear
        End Get
    End Property
#End Region

#Region "  Methods  "

    ''' <summary>
    ''' The method is Overridable so a derived class can supply the behaviour; this version always
    ''' throws.
    ''' </summary>
    Public Overridable Sub InactivateMember() Implements CALNENIX.API.CustomerInfo.ICustomerHouseholdMember.InactivateMember
        Throw New NotImplementedException(" InactivateMember is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region

#Region "  Property Descriptors  "

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' The bound 12 declares thirteen slots, indexes 0 through 12, one for each name assigned
        ' below. Adding a column name means raising the bound as well.
        Dim p(12) As String
        ' This one-element array carries the attribute filter for the property lookup.
        Dim Attributes(0) As System.Attribute

        ' Id
        p(0) = "CustomerHouseholdMemberId"

        ' Fields
        p(1) = "CustomerHouseholdId"
        p(2) = "MasterCustomerId"
        p(3) = "SubCustomerId"
        p(4) = "HouseholdRoleCode"
        p(5) = "BeginDate"
        p(6) = "EndDate"
        p(7) = "ActiveFlag"
        p(8) = "AddedBy"
        p(9) = "AddedOn"
        p(10) = "ChangedBy"
        p(11) = "ChangedOn"
        p(12) = "ConcurrencyId"


        ' Bindable(True) is the single filter passed to GetProperties.
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' The interface is first mapped to an API type, and that type's properties are then read
        ' with the Bindable filter.
        pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)), Attributes)

        ' Sort places the named descriptors first in array order and puts every other returned
        ' descriptor after them alphabetically. For example, if Age and MemberName are returned,
        ' they follow ConcurrencyId, with Age before MemberName. Names with no matching descriptor
        ' are skipped.
        Return pdc.Sort(p)

    End Function
#End Region

End Class
End Namespace
