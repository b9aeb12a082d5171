Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    ''' <summary>
    ''' Read-only item over one view row. Each property reads through Getter by its schema Name, so
    ''' those strings must match the Name values in CustomerSubgroupMembers.InitializeSchema
    ''' exactly.
    ''' </summary>
    <Serializable(),
      Description("Customer Subgroup Member")>
    Public Class CustomerSubgroupMember
        Inherits BusinessObject
        Implements ICustomerSubgroupMember

#Region " Constructors "

        ' Constructor for a standalone item.  The Item has its own schema.
        Public Sub New()
            MyBase.New()
        End Sub

        ' Constructor usually used to create a collection member.  This version is used to create a new
        ' member item before it is added to the collection.
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passing Nothing for the row creates an item that has no loaded data yet.
            MyBase.New(Container, Nothing)
        End Sub

        ' Constructor usually used to create a collection member.  This version is used to create an existing
        ' member from a data row.
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Used when loading, with each view row becoming one member of Container.
            MyBase.New(Container, Row)
        End Sub

        ' Copy constructor for stand alone items.  This version is used to create a new item using an existing
        ' schema object.
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Methods "

        ' This property is used when the item is being created to determine which 
        ' collection serves as its parent (this refers back to the collection that 
        ' the item is added to).  This value designates the class type for the collection 
        ' parent (as opposed to its interface).  
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Must name the collection class whose schema holds these properties. A type
                ' without that schema would leave Getter with no matching names.
                Return GetType(CustomerSubgroupMembers)
            End Get
        End Property

        ' Implement the item class interface properties and methods.

        Public Overridable ReadOnly Property SubgroupMasterCustomer As String Implements ICustomerSubgroupMember.SubgroupMasterCustomer
            Get
                Return CType(Getter("SubgroupMasterCustomer"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property SubgroupSubCustomer As Integer Implements ICustomerSubgroupMember.SubgroupSubCustomer
            Get
                ' CType to Integer turns Nothing into 0, so a missing value reads as 0 rather than
                ' failing.
                Return CType(Getter("SubgroupSubCustomer"), Integer)
            End Get
        End Property

        Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements ICustomerSubgroupMember.ShipMasterCustomerId
            Get
                Return CType(Getter("ShipMasterCustomerId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements ICustomerSubgroupMember.ShipSubCustomerId
            Get
                Return CType(Getter("ShipSubCustomerId"), Integer)
            End Get
        End Property

        Public Overridable ReadOnly Property OrderNumber As String Implements ICustomerSubgroupMember.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements ICustomerSubgroupMember.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Decimal)
            End Get
        End Property

        Public Overridable ReadOnly Property CycleBeginDate As DateTime Implements ICustomerSubgroupMember.CycleBeginDate
            Get
                ' CType to DateTime turns Nothing into DateTime.MinValue, so a missing date cannot
                ' be told from that value.
                Return CType(Getter("CycleBeginDate"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property CycleEndDate As DateTime Implements ICustomerSubgroupMember.CycleEndDate
            Get
                Return CType(Getter("CycleEndDate"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property LabelName As String Implements ICustomerSubgroupMember.LabelName
            Get
                Return CType(Getter("LabelName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property LineStatusCode As ICode Implements ICustomerSubgroupMember.LineStatusCode
            Get
                Return CType(Getter("LineStatusCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property LineStatusCodeString As String
            Get
                ' Not part of ICustomerSubgroupMember, so it is reachable only through the class
                ' type.
                Return CStr(Getter("LineStatusCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property ShipInfo As ICustomer Implements ICustomerSubgroupMember.ShipInfo
            Get
                Return CType(Getter("ShipInfo"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property LastFirstName As String Implements ICustomerSubgroupMember.LastFirstName
            Get
                Return CType(Getter("LastFirstName"), String)
            End Get
        End Property

#Region " Property Descriptor Methods "

        ''' <summary>
        ''' CustomerSubgroupMembers.PropertyDescriptors finds this method by name as a public static
        ''' member. Renaming it or making it non-public silently falls back to the default
        ''' descriptors.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Define the array of property names that are to be sorted.  
            ' These properties will appear at the beginning of 
            ' the property descriptor collection.  You should arrange these 
            ' properties in the excact same order that they appear in the 
            ' schema list for the item.
            Dim SortedList() As String = {"SubgroupMasterCustomer", "SubgroupSubCustomer",
                                          "ShipMasterCustomerId", "ShipSubCustomerId",
                                          "OrderNumber", "OrderLineNumber",
                                          "CycleBeginDate", "CycleEndDate", "LabelName",
                                          "LineStatusCode", "LastFirstName"}

            ' Only descriptors marked BindableAttribute(True) pass the filter. ShipInfo is not in
            ' the sort list, so if it passes it comes after the listed names.
            Dim objAttributes(0) As Attribute
            objAttributes(0) = New BindableAttribute(True)
            Dim SortedDescriptors As PropertyDescriptorCollection = _
                App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerSubgroupMember)), objAttributes)

            ' The "sort" paramter will include the property descriptors that do not match
            ' the names in the sort list.  However, these will appear AFTER the list of
            ' property names (in sort list) that do match.
            Return SortedDescriptors.Sort(SortedList)

        End Function

#End Region

#End Region

    End Class ' CustomerSubgroupMember
End Namespace
