' Wraps one customer membership record as a business object whose values are all stored and
' fetched by string key through the base class's Getter and Setter, so the class declares no
' fields of its own. The constructors only forward to BusinessObject, which is where a container,
' DataRow, schema or serialized state is attached before any property is read. Plain values are
' cast with CType on read. Four code-valued entries are kept as ICode objects, and each has a
' String companion that reads a string form and writes by looking up a code through the current
' ICode's List. ContainerType ties instances to CustomerCurrentMembershipInfoList, and the shared
' PropertyDescriptors method returns the bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Reflection

Namespace CustomerInfo
''' <summary>
''' The Serializable attribute lets the object go through .NET runtime serialization together with
''' the state its base holds. The Description text is exposed as System.ComponentModel metadata to
''' any designer or code that reads DescriptionAttribute.
''' </summary>
<Serializable()> _
<Description("Customer Current Membership Info")> _
Public Class CustomerCurrentMembershipInfo
    Inherits BusinessObject
    Implements ICustomerCurrentMembershipInfo

    ''' <summary>
    ''' With no arguments, VB implicitly calls BusinessObject's parameterless constructor, so the
    ''' object starts with whatever default state the base sets up and with no container or row.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Hands the owning collection to the base class. This class keeps nothing itself, so any link
    ''' to the collection lives in BusinessObject.
    ''' </summary>
    Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Passes a container and a DataRow to the base together. Every property below reaches its
    ''' value only through Getter and Setter, so how the string keys map onto this row is decided
    ''' there.
    ''' </summary>
    Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Starts the object from a schema instead of a row. The keys passed to Getter and Setter below
    ''' are the only link between these properties and whatever the base builds from the schema.
    ''' </summary>
    Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the signature .NET serialization invokes to rebuild an object that handles custom
    ''' serialization. It forwards the SerializationInfo and StreamingContext untouched, so all
    ''' restored state is read by the base and none by this class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports CustomerCurrentMembershipInfoList as the collection type for this object. Because it
    ''' is an override, the base reads this value for every instance; changing it changes which list
    ''' type the base works with.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerCurrentMembershipInfoList)
        End Get
    End Property

#Region " Generated Object Properties "
    ''' <summary>
    ''' Every String property follows the same pattern. The literal key must equal the property's
    ''' name and its interface member, and CType converts whatever Getter returns. If Getter yields
    ''' Nothing, the result is Nothing.
    ''' </summary>
    Public Overridable Property MasterCustomerId() As String Implements ICustomerCurrentMembershipInfo.MasterCustomerId
        Get
            Return CType(Me.Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("MasterCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    ''' CType to Integer means a Nothing from Getter reads as 0. A value such as the string "3" is
    ''' converted to 3 by VB rules, while a value that cannot convert raises InvalidCastException.
    ''' </summary>
    Public Overridable Property SubCustomerId() As Integer Implements ICustomerCurrentMembershipInfo.SubCustomerId
        Get
            Return CType(Me.Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements ICustomerCurrentMembershipInfo.OrganizationId
        Get
            Return CType(Me.Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stored under its own key, separate from OrganizationId. Each Setter call names only one key,
    ''' so setting one of the two never changes the other.
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements ICustomerCurrentMembershipInfo.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' The Bill pair mirrors MasterCustomerId/SubCustomerId but uses separate keys. Updating the
    ''' customer identity leaves the bill identity unchanged, so callers must set both halves of
    ''' each pair themselves.
    ''' </summary>
    Public Overridable Property BillMasterCustomerId() As String Implements ICustomerCurrentMembershipInfo.BillMasterCustomerId
        Get
            Return CType(Me.Getter("BillMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BillMasterCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same Integer rule as SubCustomerId: a Nothing from Getter reads as 0, so an unset value
    ''' cannot be told apart from a stored zero.
    ''' </summary>
    Public Overridable Property BillSubCustomerId() As Integer Implements ICustomerCurrentMembershipInfo.BillSubCustomerId
        Get
            Return CType(Me.Getter("BillSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("BillSubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property LabelName() As String Implements ICustomerCurrentMembershipInfo.LabelName
        Get
            Return CType(Me.Getter("LabelName"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("LabelName", Value)
        End Set
    End Property

    Public Overridable Property BillLabelName() As String Implements ICustomerCurrentMembershipInfo.BillLabelName
        Get
            Return CType(Me.Getter("BillLabelName"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("BillLabelName", Value)
        End Set
    End Property

    'mapped code object associate property
    Public Overridable Property MemberGroup() As ICode  Implements ICustomerCurrentMembershipInfo.MemberGroup
        Get
            ' DirectCast, unlike CType, does no conversion. The stored object must already
            ' implement ICode or the read throws InvalidCastException, and a stored Nothing comes
            ' back as Nothing.
            Return DirectCast(Getter("MemberGroup"), ICode )
        End Get
        Set(ByVal Value As ICode )
            ' Stores the ICode object itself under the "MemberGroup" key, the same key the String
            ' companion reads with its extra True argument.
            Setter("MemberGroup", Value)
        End Set
    End Property

    ''' <summary>
    ''' This companion is neither Overridable nor an interface member, so code that works through
    ''' ICustomerCurrentMembershipInfo sees only the ICode form.
    ''' </summary>
    Public Property MemberGroupString() As String
        Get
            ' Passes True as a second argument to Getter and casts the result to String. It reads
            ' a string form of the same "MemberGroup" entry instead of calling anything on the
            ' ICode object.
            Return CType(Getter("MemberGroup", True), String)
        End Get
        Set(ByVal Value As String)
            ' Setting goes through the current code. MemberGroup's getter runs first, List is
            ' called on that ICode with the text, and ToCodeObject's result is assigned back
            ' through the MemberGroup setter. MemberGroup must already hold an ICode before this
            ' setter runs, because List is called on it.
            MemberGroup = MemberGroup.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property MembershipGroupDescription() As String Implements ICustomerCurrentMembershipInfo.MembershipGroupDescription
        Get
            Return CType(Me.Getter("MembershipGroupDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("MembershipGroupDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Date via CType: a Nothing from Getter reads as Date's default value, midnight of 1 January
    ''' in year 1. An unset date therefore cannot be told apart from that value through this
    ''' property.
    ''' </summary>
    Public Overridable Property OrderDate() As Date Implements ICustomerCurrentMembershipInfo.OrderDate
        Get
            Return CType(Me.Getter("OrderDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("OrderDate", Value)
        End Set
    End Property

    Public Overridable Property Batch() As String Implements ICustomerCurrentMembershipInfo.Batch
        Get
            Return CType(Me.Getter("Batch"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Batch", Value)
        End Set
    End Property

    ''' <summary>
    ''' Order number and line number are kept under separate keys with different types, String and
    ''' Integer. The same pair pattern repeats for the Chapter, Chapter2, Section, Section2, Corp
    ''' and NationalOriginal groups.
    ''' </summary>
    Public Overridable Property NationalOrderNumber() As String Implements ICustomerCurrentMembershipInfo.NationalOrderNumber
        Get
            Return CType(Me.Getter("NationalOrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalOrderNumber", Value)
        End Set
    End Property

    Public Overridable Property NationalOrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.NationalOrderLineNumber
        Get
            Return CType(Me.Getter("NationalOrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("NationalOrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Three level strings plus a description repeat for each group below. Each is its own key, so
    ''' nothing in this class enforces any relation among the levels.
    ''' </summary>
    Public Overridable Property NationalLevel1() As String Implements ICustomerCurrentMembershipInfo.NationalLevel1
        Get
            Return CType(Me.Getter("NationalLevel1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalLevel1", Value)
        End Set
    End Property

    Public Overridable Property NationalLevel2() As String Implements ICustomerCurrentMembershipInfo.NationalLevel2
        Get
            Return CType(Me.Getter("NationalLevel2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalLevel2", Value)
        End Set
    End Property

    Public Overridable Property NationalLevel3() As String Implements ICustomerCurrentMembershipInfo.NationalLevel3
        Get
            Return CType(Me.Getter("NationalLevel3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalLevel3", Value)
        End Set
    End Property

    Public Overridable Property NationalDescription() As String Implements ICustomerCurrentMembershipInfo.NationalDescription
        Get
            Return CType(Me.Getter("NationalDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Long, not Integer. CType follows VB conversion rules, so a stored Integer widens without
    ''' loss and Nothing reads as 0.
    ''' </summary>
    Public Overridable Property NationalProductId() As Long Implements ICustomerCurrentMembershipInfo.NationalProductId
        Get
            Return CType(Me.Getter("NationalProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("NationalProductId", Value)
        End Set
    End Property

    'mapped code object associate property
    Public Overridable Property NationalRateStructure() As ICode  Implements ICustomerCurrentMembershipInfo.NationalRateStructure
        Get
            ' Same DirectCast rule as MemberGroup: the stored value must already implement ICode
            ' or be Nothing.
            Return DirectCast(Getter("NationalRateStructure"), ICode )
        End Get
        Set(ByVal Value As ICode )
            Setter("NationalRateStructure", Value)
        End Set
    End Property

    Public Property NationalRateStructureString() As String
        Get
            Return CType(Getter("NationalRateStructure", True), String)
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through NationalRateStructure's own current ICode.
            ' NationalRateStructure must be non-Nothing before a string is assigned, or the List
            ' call has nothing to run on.
            NationalRateStructure = NationalRateStructure.List(Value).ToCodeObject
        End Set
    End Property

    'mapped code object associate property
    Public Overridable Property NationalRateCode() As ICode  Implements ICustomerCurrentMembershipInfo.NationalRateCode
        Get
            Return DirectCast(Getter("NationalRateCode"), ICode )
        End Get
        Set(ByVal Value As ICode )
            Setter("NationalRateCode", Value)
        End Set
    End Property

    Public Property NationalRateCodeString() As String
        Get
            ' Reads the string form of the "NationalRateCode" entry with the same True argument
            ' the other companions use.
            Return CType(Getter("NationalRateCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Uses NationalRateCode's own List, not NationalRateStructure's, so each code entry
            ' resolves text only against its own current code object.
            NationalRateCode = NationalRateCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property InvoiceNumber() As String Implements ICustomerCurrentMembershipInfo.InvoiceNumber
        Get
            Return CType(Me.Getter("InvoiceNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("InvoiceNumber", Value)
        End Set
    End Property

    Public Overridable Property InvoiceDate() As Date Implements ICustomerCurrentMembershipInfo.InvoiceDate
        Get
            Return CType(Me.Getter("InvoiceDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("InvoiceDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' CycleBeginDate, CycleEndDate and GraceDate are independent keys. No code here checks their
    ''' order, and each Setter call writes exactly one of them.
    ''' </summary>
    Public Overridable Property CycleBeginDate() As Date Implements ICustomerCurrentMembershipInfo.CycleBeginDate
        Get
            Return CType(Me.Getter("CycleBeginDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("CycleBeginDate", Value)
        End Set
    End Property

    Public Overridable Property CycleEndDate() As Date Implements ICustomerCurrentMembershipInfo.CycleEndDate
        Get
            Return CType(Me.Getter("CycleEndDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("CycleEndDate", Value)
        End Set
    End Property

    Public Overridable Property GraceDate() As Date Implements ICustomerCurrentMembershipInfo.GraceDate
        Get
            Return CType(Me.Getter("GraceDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("GraceDate", Value)
        End Set
    End Property

    Public Overridable Property NationalSinceDate() As Date Implements ICustomerCurrentMembershipInfo.NationalSinceDate
        Get
            Return CType(Me.Getter("NationalSinceDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("NationalSinceDate", Value)
        End Set
    End Property

    'mapped code object associate property
    Public Overridable Property FulfillStatusCode() As ICode  Implements ICustomerCurrentMembershipInfo.FulfillStatusCode
        Get
            ' Same DirectCast rule as the other code entries: a stored non-ICode value throws on
            ' read.
            Return DirectCast(Getter("FulfillStatusCode"), ICode )
        End Get
        Set(ByVal Value As ICode )
            Setter("FulfillStatusCode", Value)
        End Set
    End Property

    Public Property FulfillStatusCodeString() As String
        Get
            Return CType(Getter("FulfillStatusCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' As with the other companions, FulfillStatusCode must already hold an ICode, since
            ' List is called on the current value before the result is assigned back.
            FulfillStatusCode = FulfillStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ChapterOrderNumber() As String Implements ICustomerCurrentMembershipInfo.ChapterOrderNumber
        Get
            Return CType(Me.Getter("ChapterOrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ChapterOrderNumber", Value)
        End Set
    End Property

    Public Overridable Property ChapterOrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.ChapterOrderLineNumber
        Get
            Return CType(Me.Getter("ChapterOrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("ChapterOrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property ChapterLevel1() As String Implements ICustomerCurrentMembershipInfo.ChapterLevel1
        Get
            Return CType(Me.Getter("ChapterLevel1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ChapterLevel1", Value)
        End Set
    End Property

    Public Overridable Property ChapterLevel2() As String Implements ICustomerCurrentMembershipInfo.ChapterLevel2
        Get
            Return CType(Me.Getter("ChapterLevel2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ChapterLevel2", Value)
        End Set
    End Property

    Public Overridable Property ChapterLevel3() As String Implements ICustomerCurrentMembershipInfo.ChapterLevel3
        Get
            Return CType(Me.Getter("ChapterLevel3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ChapterLevel3", Value)
        End Set
    End Property

    Public Overridable Property ChapterDescription() As String Implements ICustomerCurrentMembershipInfo.ChapterDescription
        Get
            Return CType(Me.Getter("ChapterDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ChapterDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' The second chapter set uses keys prefixed "Chapter2". When copying a block for a new group,
    ''' every literal key must change, because a key left as "ChapterX" would read and write the
    ''' first chapter's value without any error.
    ''' </summary>
    Public Overridable Property Chapter2OrderNumber() As String Implements ICustomerCurrentMembershipInfo.Chapter2OrderNumber
        Get
            Return CType(Me.Getter("Chapter2OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Chapter2OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property Chapter2OrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.Chapter2OrderLineNumber
        Get
            Return CType(Me.Getter("Chapter2OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("Chapter2OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property Chapter2Level1() As String Implements ICustomerCurrentMembershipInfo.Chapter2Level1
        Get
            Return CType(Me.Getter("Chapter2Level1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Chapter2Level1", Value)
        End Set
    End Property

    Public Overridable Property Chapter2Level2() As String Implements ICustomerCurrentMembershipInfo.Chapter2Level2
        Get
            Return CType(Me.Getter("Chapter2Level2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Chapter2Level2", Value)
        End Set
    End Property

    Public Overridable Property Chapter2Level3() As String Implements ICustomerCurrentMembershipInfo.Chapter2Level3
        Get
            Return CType(Me.Getter("Chapter2Level3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Chapter2Level3", Value)
        End Set
    End Property

    Public Overridable Property Chapter2Description() As String Implements ICustomerCurrentMembershipInfo.Chapter2Description
        Get
            Return CType(Me.Getter("Chapter2Description"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Chapter2Description", Value)
        End Set
    End Property

    ''' <summary>
    ''' The Section and Section2 groups repeat the Chapter layout exactly: order number, Integer
    ''' line number, three levels and a description, each under its own prefixed key.
    ''' </summary>
    Public Overridable Property SectionOrderNumber() As String Implements ICustomerCurrentMembershipInfo.SectionOrderNumber
        Get
            Return CType(Me.Getter("SectionOrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("SectionOrderNumber", Value)
        End Set
    End Property

    Public Overridable Property SectionOrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.SectionOrderLineNumber
        Get
            Return CType(Me.Getter("SectionOrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("SectionOrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property SectionLevel1() As String Implements ICustomerCurrentMembershipInfo.SectionLevel1
        Get
            Return CType(Me.Getter("SectionLevel1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("SectionLevel1", Value)
        End Set
    End Property

    Public Overridable Property SectionLevel2() As String Implements ICustomerCurrentMembershipInfo.SectionLevel2
        Get
            Return CType(Me.Getter("SectionLevel2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("SectionLevel2", Value)
        End Set
    End Property

    Public Overridable Property SectionLevel3() As String Implements ICustomerCurrentMembershipInfo.SectionLevel3
        Get
            Return CType(Me.Getter("SectionLevel3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("SectionLevel3", Value)
        End Set
    End Property

    Public Overridable Property SectionDescription() As String Implements ICustomerCurrentMembershipInfo.SectionDescription
        Get
            Return CType(Me.Getter("SectionDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("SectionDescription", Value)
        End Set
    End Property

    Public Overridable Property Section2OrderNumber() As String Implements ICustomerCurrentMembershipInfo.Section2OrderNumber
        Get
            Return CType(Me.Getter("Section2OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Section2OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property Section2OrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.Section2OrderLineNumber
        Get
            Return CType(Me.Getter("Section2OrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("Section2OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property Section2Level1() As String Implements ICustomerCurrentMembershipInfo.Section2Level1
        Get
            Return CType(Me.Getter("Section2Level1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Section2Level1", Value)
        End Set
    End Property

    Public Overridable Property Section2Level2() As String Implements ICustomerCurrentMembershipInfo.Section2Level2
        Get
            Return CType(Me.Getter("Section2Level2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Section2Level2", Value)
        End Set
    End Property

    Public Overridable Property Section2Level3() As String Implements ICustomerCurrentMembershipInfo.Section2Level3
        Get
            Return CType(Me.Getter("Section2Level3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Section2Level3", Value)
        End Set
    End Property

    Public Overridable Property Section2Description() As String Implements ICustomerCurrentMembershipInfo.Section2Description
        Get
            Return CType(Me.Getter("Section2Description"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Section2Description", Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean via CType: Nothing reads as False, and VB conversion turns a numeric 0 into False
    ''' and any other number into True.
    ''' </summary>
    Public Overridable Property AssociateFlag() As Boolean Implements ICustomerCurrentMembershipInfo.AssociateFlag
        Get
            Return CType(Me.Getter("AssociateFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("AssociateFlag", Value)
        End Set
    End Property

    Public Overridable Property CorpOrderNumber() As String Implements ICustomerCurrentMembershipInfo.CorpOrderNumber
        Get
            Return CType(Me.Getter("CorpOrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpOrderNumber", Value)
        End Set
    End Property

    Public Overridable Property CorpOrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.CorpOrderLineNumber
        Get
            Return CType(Me.Getter("CorpOrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("CorpOrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Named without the Id suffix, unlike MasterCustomerId. The key must keep this exact spelling
    ''' to match both the interface member and the name in the PropertyDescriptors list.
    ''' </summary>
    Public Overridable Property CorpMasterCustomer() As String Implements ICustomerCurrentMembershipInfo.CorpMasterCustomer
        Get
            Return CType(Me.Getter("CorpMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' An Integer partner of CorpMasterCustomer. Like the other Integer keys, Nothing reads as 0.
    ''' </summary>
    Public Overridable Property CorpSubCustomer() As Integer Implements ICustomerCurrentMembershipInfo.CorpSubCustomer
        Get
            Return CType(Me.Getter("CorpSubCustomer"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("CorpSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property CorpNationalLevel1() As String Implements ICustomerCurrentMembershipInfo.CorpNationalLevel1
        Get
            Return CType(Me.Getter("CorpNationalLevel1"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpNationalLevel1", Value)
        End Set
    End Property

    Public Overridable Property CorpNationalLevel2() As String Implements ICustomerCurrentMembershipInfo.CorpNationalLevel2
        Get
            Return CType(Me.Getter("CorpNationalLevel2"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpNationalLevel2", Value)
        End Set
    End Property

    Public Overridable Property CorpNationalLevel3() As String Implements ICustomerCurrentMembershipInfo.CorpNationalLevel3
        Get
            Return CType(Me.Getter("CorpNationalLevel3"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpNationalLevel3", Value)
        End Set
    End Property

    Public Overridable Property CorpNationalDescription() As String Implements ICustomerCurrentMembershipInfo.CorpNationalDescription
        Get
            Return CType(Me.Getter("CorpNationalDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("CorpNationalDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Read-only: this class has no Setter call for AddedBy, AddedOn, ChangedBy, ChangedOn or
    ''' ConcurrencyId. Their values can only come from state the base already holds, such as a
    ''' supplied row or deserialized data.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerCurrentMembershipInfo.AddedBy
        Get
            Return CType(Me.Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerCurrentMembershipInfo.AddedOn
        Get
            Return CType(Me.Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerCurrentMembershipInfo.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerCurrentMembershipInfo.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Long via CType, so Nothing reads as 0. There is no setter, so callers cannot change it
    ''' through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerCurrentMembershipInfo.ConcurrencyId
        Get
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Declared after the audit fields and listed after them in PropertyDescriptors too, so its
    ''' binding position follows ConcurrencyId.
    ''' </summary>
    Public Overridable Property NationalOriginalOrderNumber() As String Implements ICustomerCurrentMembershipInfo.NationalOriginalOrderNumber
        Get
            Return CType(Me.Getter("NationalOriginalOrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("NationalOriginalOrderNumber", Value)
        End Set
    End Property

    Public Overridable Property NationalOriginalOrderLineNumber() As Integer Implements ICustomerCurrentMembershipInfo.NationalOriginalOrderLineNumber
        Get
            Return CType(Me.Getter("NationalOriginalOrderLineNumber"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("NationalOriginalOrderLineNumber", Value)
        End Set
    End Property


#End Region

#Region " Generated Collection Properties "

#End Region

    ''' <summary>
    ''' Shared, so it describes the type rather than one instance. It serves callers such as grids
    ''' that need the property set without creating an object.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Resolves the concrete API type from the interface, asks the type cache for its
        ' properties marked Bindable(True), then applies PropertyDescriptorCollection.Sort with
        ' the name array. Sort places the named properties first in array order and any remaining
        ' ones after them in default order. A new interface property that is missing from this
        ' array still appears, but after every listed one. The String companions are not in the
        ' array, so wherever they show up they also come after the listed names.
        Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ICustomerCurrentMembershipInfo)), New Attribute() {New BindableAttribute(True)}) _
               .Sort(New String() {"MasterCustomerId", "SubCustomerId", "OrganizationId", _
                                     "OrganizationUnitId", "BillMasterCustomerId", "BillSubCustomerId", _
                                     "LabelName", "BillLabelName", "MemberGroup", "MembershipGroupDescription", _
                                     "OrderDate", "Batch", "NationalOrderNumber", "NationalOrderLineNumber", _
                                     "NationalLevel1", "NationalLevel2", "NationalLevel3", "NationalDescription", _
                                     "NationalProductId", "NationalRateStructure", "NationalRateCode", "InvoiceNumber", _
                                     "InvoiceDate", "CycleBeginDate", "CycleEndDate", "GraceDate", "NationalSinceDate", _
                                     "FulfillStatusCode", "ChapterOrderNumber", "ChapterOrderLineNumber", "ChapterLevel1", _
                                     "ChapterLevel2", "ChapterLevel3", "ChapterDescription", "Chapter2OrderNumber", _
                                     "Chapter2OrderLineNumber", "Chapter2Level1", "Chapter2Level2", "Chapter2Level3", _
                                     "Chapter2Description", "SectionOrderNumber", "SectionOrderLineNumber", "SectionLevel1", _
                                     "SectionLevel2", "SectionLevel3", "SectionDescription", "Section2OrderNumber", _
                                     "Section2OrderLineNumber", "Section2Level1", "Section2Level2", "Section2Level3", _
                                     "Section2Description", "AssociateFlag", "CorpOrderNumber", "CorpOrderLineNumber", _
                                     "CorpMasterCustomer", "CorpSubCustomer", "CorpNationalLevel1", "CorpNationalLevel2", _
                                     "CorpNationalLevel3", "CorpNationalDescription", "AddedBy", "AddedOn", _
                                     "ChangedBy", "ChangedOn", "ConcurrencyId", "NationalOriginalOrderNumber", _
                                     "NationalOriginalOrderLineNumber"})
    End Function
End Class
End Namespace
