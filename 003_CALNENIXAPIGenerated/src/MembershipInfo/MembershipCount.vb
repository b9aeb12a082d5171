' Holds one membership count record for a product, date and organization. Almost every value is
' read and written through the inherited Getter and Setter, keyed by the property's own name, and
' then converted with CType to the declared type. The constructors hand the container, data row,
' schema or serialization data straight to BusinessObject. ContainerType links the object to the
' MembershipCounts collection. The shared PropertyDescriptors function gives binding code the
' bindable properties in a fixed order.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MembershipInfo
Imports System.Runtime.Serialization

Namespace MembershipInfo

    '''<summary>
    '''Class MembershipCount: Defines the business logic for the MembershipCount object.
    '''</summary>
    <Serializable()> _
    <System.ComponentModel.Description("Membership Count")> _
    Public Class MembershipCount : Inherits BusinessObject : Implements IMembershipCount

#Region "Public properties"
#Region "Simple Values"

        ''' <summary>
        ''' The string passed to Getter and Setter must match the property name exactly, because
        ''' that key is what pairs the read with the write. Under Option Strict, CType throws an
        ''' InvalidCastException if the stored value cannot become the declared type.
        ''' </summary>
        Public Overridable Property ProductId As Long
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(value As Long)
                Setter("ProductId", value)
            End Set
        End Property

        Public Overridable Property CountDate As Date
            Get
                Return CType(Getter("CountDate"), Date)
            End Get
            Set(value As Date)
                Setter("CountDate", value)
            End Set
        End Property

        Public Overridable Property OrganizationId As String
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        Public Overridable Property SubgroupMasterCustomer As String
            Get
                Return CType(Getter("SubgroupMasterCustomer"), String)
            End Get
            Set(value As String)
                Setter("SubgroupMasterCustomer", value)
            End Set
        End Property

        ''' <summary>
        ''' This one is Integer, while the count properties below are Long; a wider value cannot be
        ''' assigned here without an explicit conversion.
        ''' </summary>
        Public Overridable Property SubgroupSubCustomer As Integer
            Get
                Return CType(Getter("SubgroupSubCustomer"), Integer)
            End Get
            Set(value As Integer)
                Setter("SubgroupSubCustomer", value)
            End Set
        End Property

#Region "Code"

        ''' <summary>
        ''' Stores a code object rather than plain text; MemberGroupString below is the text view of
        ''' the same stored entry.
        ''' </summary>
        Public Overridable Property MemberGroup As Core.ICode
            Get
                Return CType(Getter("MemberGroup"), Core.ICode)
            End Get
            Set(value As Core.ICode)
                Setter("MemberGroup", value)
            End Set
        End Property

        ''' <summary>
        ''' Has no key of its own: it reads the MemberGroup entry with Getter's second argument set
        ''' to True, so it always reflects MemberGroup. Unlike its neighbours it is not Overridable,
        ''' and it is left out of the Sort list in PropertyDescriptors.
        ''' </summary>
        Public Property MemberGroupString As String
            Get
                Return CType(Getter("MemberGroup", True), String)
            End Get
            Set(value As String)
                ' The text is resolved through the List of the current MemberGroup object, and the
                ' result is assigned back through the MemberGroup property. MemberGroup must
                ' therefore already hold a code object before this setter runs, or the call to
                ' List is made on Nothing.
                MemberGroup = CType(MemberGroup.List(value).ToCodeObject, Core.ICode)
            End Set
        End Property
#End Region

        Public Overridable Property Level1 As String
            Get
                Return CType(Getter("Level1"), String)
            End Get
            Set(value As String)
                Setter("Level1", value)
            End Set
        End Property

        Public Overridable Property Level2 As String
            Get
                Return CType(Getter("Level2"), String)
            End Get
            Set(value As String)
                Setter("Level2", value)
            End Set
        End Property

        Public Overridable Property Level3 As String
            Get
                Return CType(Getter("Level3"), String)
            End Get
            Set(value As String)
                Setter("Level3", value)
            End Set
        End Property

        ''' <summary>
        ''' Has no setter and this class never calls Setter for "Description", so here it can only
        ''' be read.
        ''' </summary>
        Public Overridable ReadOnly Property Description As String
            Get
                Return CType(Getter("Description"), String)
            End Get
        End Property

        Public Overridable Property ParentProduct As String
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(value As String)
                Setter("ParentProduct", value)
            End Set
        End Property

        Public Overridable Property ProductCode As String
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(value As String)
                Setter("ProductCode", value)
            End Set
        End Property

        ''' <summary>
        ''' ProformaCount through CancelledCount, ContinuingCount and the two transfer counts all
        ''' share the same Long Getter/Setter pattern. Their names are listed in Sort, so they
        ''' appear in binding order.
        ''' </summary>
        Public Overridable Property ProformaCount As Long
            Get
                Return CType(Getter("ProformaCount"), Long)
            End Get
            Set(value As Long)
                Setter("ProformaCount", value)
            End Set
        End Property

        Public Overridable Property ActiveCount As Long
            Get
                Return CType(Getter("ActiveCount"), Long)
            End Get
            Set(value As Long)
                Setter("ActiveCount", value)
            End Set
        End Property

        Public Overridable Property NewCount As Long
            Get
                Return CType(Getter("NewCount"), Long)
            End Get
            Set(value As Long)
                Setter("NewCount", value)
            End Set
        End Property

        Public Overridable Property RenewedCount As Long
            Get
                Return CType(Getter("RenewedCount"), Long)
            End Get
            Set(value As Long)
                Setter("RenewedCount", value)
            End Set
        End Property

        Public Overridable Property CancelledCount As Long
            Get
                Return CType(Getter("CancelledCount"), Long)
            End Get
            Set(value As Long)
                Setter("CancelledCount", value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId are read-only here; nothing in
        ''' this class writes them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable Property ContinuingCount As Long
            Get
                Return CType(Getter("ContinuingCount"), Long)
            End Get
            Set(value As Long)
                Setter("ContinuingCount", value)
            End Set
        End Property

        Public Overridable ReadOnly Property ChangedBy As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' A plain field outside the Getter/Setter store, so any code in the same assembly can set
        ''' it directly. It starts at 0, is Integer rather than Long, and is not named in the Sort
        ''' list.
        ''' </summary>
        Friend _TotalCount As Integer
        ''' <summary>
        ''' The only member in this class with an explicit Implements clause. It returns the field
        ''' as it stands, with no store lookup.
        ''' </summary>
        Public Overridable ReadOnly Property TotalCount As Integer Implements IMembershipCount.TotalCount
            Get
                Return _TotalCount
            End Get
        End Property

        Public Overridable Property TransferredInCount As Long
            Get
                Return CType(Getter("TransferredInCount"), Long)
            End Get
            Set(value As Long)
                Setter("TransferredInCount", value)
            End Set
        End Property

        Public Overridable Property TransferredOutCount As Long
            Get
                Return CType(Getter("TransferredOutCount"), Long)
            End Get
            Set(value As Long)
                Setter("TransferredOutCount", value)
            End Set
        End Property
#End Region

#Region "Object References"
#End Region

#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Same as the two-argument constructor, with Nothing in place of a data row.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Runtime serialization calls this signature to rebuild a Serializable object; all
        ''' restoring is done by the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region

#Region "Overridable properties"
        '''<summary>
        '''ContainerType
        '''</summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get

                ' Returns the collection type that holds objects of this class.
                Return GetType(MembershipCounts)
            End Get
        End Property

#End Region

#Region "Property Descriptors and other Shared"

        '''<summary>
        '''Creates the property descriptors for BO Members.
        '''</summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection


            ' Sort(25) sets the upper bound, giving 26 slots, 0 to 25, one for each name assigned
            ' below. Adding a property means raising this bound, or the new index throws
            ' IndexOutOfRangeException.
            Dim Sort(25) As String
            Dim Attributes(0) As Attribute
            ' The order of this array is the order of the returned descriptors. For
            ' PropertyDescriptorCollection.Sort, names not listed, such as MemberGroupString and
            ' TotalCount if present, follow after these in alphabetical order.
            Sort(0) = "ProductId"
            Sort(1) = "CountDate"
            Sort(2) = "OrganizationId"
            Sort(3) = "OrganizationUnitId"
            Sort(4) = "SubgroupMasterCustomer"
            Sort(5) = "SubgroupSubCustomer"
            Sort(6) = "MemberGroup"
            Sort(7) = "Level1"
            Sort(8) = "Level2"
            Sort(9) = "Level3"
            Sort(10) = "Description"
            Sort(11) = "ParentProduct"
            Sort(12) = "ProductCode"
            Sort(13) = "ProformaCount"
            Sort(14) = "ActiveCount"
            Sort(15) = "NewCount"
            Sort(16) = "RenewedCount"
            Sort(17) = "CancelledCount"
            Sort(18) = "AddedBy"
            Sort(19) = "AddedOn"
            Sort(20) = "ContinuingCount"
            Sort(21) = "ChangedBy"
            Sort(22) = "ChangedOn"
            Sort(23) = "ConcurrencyId"
            Sort(24) = "TransferredInCount"
            Sort(25) = "TransferredOutCount"

            'Bindable Properties
            Attributes(0) = New ComponentModel.BindableAttribute(True)

            ' Descriptors are taken from the type that GetAPITypeForInterface returns for
            ' IMembershipCount, not from GetType(MembershipCount). The result is then reordered by
            ' the Sort array.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMembershipCount)), Attributes).Sort(Sort)

        End Function
#End Region

    End Class

End Namespace
