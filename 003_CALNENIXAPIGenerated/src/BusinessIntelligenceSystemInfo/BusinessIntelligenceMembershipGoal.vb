Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo
''' <summary>
''' Business Intelligence System Membership Goal
''' </summary>
<Serializable(), DescriptionAttribute("Business Intelligence System Membership Goal")>
Public Class BusinessIntelligenceMembershipGoal
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IBusinessIntelligenceMembershipGoal

#Region "Constructors"


    ''' <summary>
    ''' Creates a new instance of this type
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of this type
    ''' </summary>
    ''' <param name="Container">The parent container of this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing for the row, so the object is created under a container with no loaded
        ' data.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new instance of this type
    ''' </summary>
    ''' <param name="Container">The parent container of this object</param>
    ''' <param name="Row">The row from the database containing this object</param>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Builds the object from an existing database row inside its parent collection.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates a new instance of this type
    ''' </summary>
    ''' <param name="Schema">The schema to use when building this object</param>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        ' Builds the object from a schema rather than from a container or row.
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Creates a new instance of this type
    ''' </summary>
    ''' <param name="info">The System.Runtime.Serialization.SerializationInfo to use when creating this object</param>
    ''' <param name="context">The System.Runtime.Serialization.StreamingContext to use when creating this object</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Deserialization constructor for the Serializable attribute. All state is handed to the
        ' base class.
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Collections of this object are typed as BusinessIntelligenceMembershipGoals.
            ' Changing this breaks the pairing between item and container types.
            Return GetType(BusinessIntelligenceMembershipGoals)
        End Get
    End Property


#End Region

    ' Property: OrganizationId
    ''' <summary>
    ''' Returns the unique identifier of this object.
    ''' </summary>

    Public Overridable Property OrganizationId As String Implements IBusinessIntelligenceMembershipGoal.OrganizationId
        Get
            ' Each Getter and Setter key is the property name as a string. The same strings appear
            ' in PropertyDescriptors, so renaming a property means changing both places.
            Return Getter(Of String)("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ' Property: OrganizationUnitId
    ''' <summary>
    ''' ORG UNIT
    ''' </summary>

    Public Overridable Property OrganizationUnitId As String Implements IBusinessIntelligenceMembershipGoal.OrganizationUnitId
        Get
            Return Getter(Of String)("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ' Property: MemberGroup
    ''' <summary>
    ''' Flag for segregate report
    ''' </summary>

    Public Overridable Property MemberGroup As CALNENIX.API.Core.ICode Implements IBusinessIntelligenceMembershipGoal.MemberGroup
        Get
            Return Getter(Of CALNENIX.API.Core.ICode)("MemberGroup")
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("MemberGroup", Value)
        End Set
    End Property

    ' Property: MemberGroupString
    ''' <summary>
    ''' Flag for segregate report
    ''' </summary>

    Public Property MemberGroupString As String Implements IBusinessIntelligenceMembershipGoal.MemberGroupString
        Get
            ' Reads the same stored "MemberGroup" field as the MemberGroup property, so the code
            ' and its string form always come from one value.
            Return CStr(Getter("MemberGroup", True))
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through the List of the current MemberGroup, so MemberGroup must
            ' already be set. If it is Nothing, reading List throws. The result is assigned
            ' through MemberGroup, so it is stored by the same Setter call.
            MemberGroup = MemberGroup.List.Item(Value).ToCodeObject()
        End Set
    End Property

    ' Property: Level1
    ''' <summary>
    ''' NAME : Name of business unit | SERVICE LINE : Name of service line under business unit | MISCELLANEOUS  : Department name
    ''' </summary>

    Public Overridable Property Level1 As String Implements IBusinessIntelligenceMembershipGoal.Level1
        Get
            Return Getter(Of String)("Level1")
        End Get
        Set(ByVal Value As String)
            Setter("Level1", Value)
        End Set
    End Property

    ' Property: CategoryKey
    ''' <summary>
    ''' 1 = Unduplicated Lines | 2 = Trustworthy Service | 3 = Clinically Excellent | 4 = Good Faith | 5 = High Value
    ''' </summary>

    Public Overridable Property CategoryKey As Long Implements IBusinessIntelligenceMembershipGoal.CategoryKey
        Get
            ' Stored as a Long key. Nothing here limits it to the values listed in the summary.
            Return Getter(Of Long)("CategoryKey")
        End Get
        Set(ByVal Value As Long)
            Setter("CategoryKey", Value)
        End Set
    End Property

    ' Property: YearGoalValue
    ''' <summary>
    ''' Goal total         ( GoalCount(1-22) /  100 )    
    ''' </summary>

    Public Overridable Property YearGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.YearGoalValue
        Get
            ' No code here checks this value against the twelve monthly goals.
            Return Getter(Of Long)("YearGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("YearGoalValue", Value)
        End Set
    End Property

    ' Property: JanGoalValue
    ''' <summary>
    ''' Month 1 goal value
    ''' </summary>

    Public Overridable Property JanGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.JanGoalValue
        Get
            Return Getter(Of Long)("JanGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("JanGoalValue", Value)
        End Set
    End Property

    ' Property: FebGoalValue
    ''' <summary>
    ''' Month 2 goal value
    ''' </summary>

    Public Overridable Property FebGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.FebGoalValue
        Get
            Return Getter(Of Long)("FebGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("FebGoalValue", Value)
        End Set
    End Property

    ' Property: MarGoalValue
    ''' <summary>
    ''' Month 3 goal value
    ''' </summary>

    Public Overridable Property MarGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.MarGoalValue
        Get
            Return Getter(Of Long)("MarGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("MarGoalValue", Value)
        End Set
    End Property

    ' Property: AprGoalValue
    ''' <summary>
    ''' Month 4 goal value
    ''' </summary>

    Public Overridable Property AprGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.AprGoalValue
        Get
            Return Getter(Of Long)("AprGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("AprGoalValue", Value)
        End Set
    End Property

    ' Property: MayGoalValue
    ''' <summary>
    ''' Month 5 goal value
    ''' </summary>

    Public Overridable Property MayGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.MayGoalValue
        Get
            Return Getter(Of Long)("MayGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("MayGoalValue", Value)
        End Set
    End Property

    ' Property: JunGoalValue
    ''' <summary>
    ''' Month 6 goal value
    ''' </summary>

    Public Overridable Property JunGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.JunGoalValue
        Get
            Return Getter(Of Long)("JunGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("JunGoalValue", Value)
        End Set
    End Property

    ' Property: JulGoalValue
    ''' <summary>
    ''' Month 7 goal value
    ''' </summary>

    Public Overridable Property JulGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.JulGoalValue
        Get
            Return Getter(Of Long)("JulGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("JulGoalValue", Value)
        End Set
    End Property

    ' Property: AugGoalValue
    ''' <summary>
    ''' Month 8 goal value
    ''' </summary>

    Public Overridable Property AugGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.AugGoalValue
        Get
            Return Getter(Of Long)("AugGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("AugGoalValue", Value)
        End Set
    End Property

    ' Property: SepGoalValue
    ''' <summary>
    ''' Month 9 goal value
    ''' </summary>

    Public Overridable Property SepGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.SepGoalValue
        Get
            Return Getter(Of Long)("SepGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("SepGoalValue", Value)
        End Set
    End Property

    ' Property: OctGoalValue
    ''' <summary>
    ''' Month 10 goal value
    ''' </summary>

    Public Overridable Property OctGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.OctGoalValue
        Get
            Return Getter(Of Long)("OctGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("OctGoalValue", Value)
        End Set
    End Property

    ' Property: NovGoalValue
    ''' <summary>
    ''' Month 11 goal value
    ''' </summary>

    Public Overridable Property NovGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.NovGoalValue
        Get
            Return Getter(Of Long)("NovGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("NovGoalValue", Value)
        End Set
    End Property

    ' Property: DecGoalValue
    ''' <summary>
    ''' Month 12 goal value
    ''' </summary>

    Public Overridable Property DecGoalValue As Long Implements IBusinessIntelligenceMembershipGoal.DecGoalValue
        Get
            Return Getter(Of Long)("DecGoalValue")
        End Get
        Set(ByVal Value As Long)
            Setter("DecGoalValue", Value)
        End Set
    End Property

    ' Property: GoalLowRange
    ''' <summary>
    ''' Low Range of Goal Achievement (Ex: 5%)
    ''' </summary>

    Public Overridable Property GoalLowRange As Long Implements IBusinessIntelligenceMembershipGoal.GoalLowRange
        Get
            ' Held as a Long, so a fractional range such as 5.5 cannot be stored.
            Return Getter(Of Long)("GoalLowRange")
        End Get
        Set(ByVal Value As Long)
            Setter("GoalLowRange", Value)
        End Set
    End Property

    ' Property: GoalMediumRange
    ''' <summary>
    ''' Medium Range of Goal Achievement (Ex: 15%)
    ''' </summary>

    Public Overridable Property GoalMediumRange As Long Implements IBusinessIntelligenceMembershipGoal.GoalMediumRange
        Get
            ' No code here checks that this value is above GoalLowRange.
            Return Getter(Of Long)("GoalMediumRange")
        End Get
        Set(ByVal Value As Long)
            Setter("GoalMediumRange", Value)
        End Set
    End Property

    ' Property: AddedBy
    ''' <summary>
    ''' Added by (who added this record)
    ''' </summary>

    Public Overridable ReadOnly Property AddedBy As String Implements IBusinessIntelligenceMembershipGoal.AddedBy
        Get
            ' Read-only here. The value comes only from stored data, since this class has no
            ' setter for it.
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    ' Property: AddedOn
    ''' <summary>
    ''' Added on (when it was added)
    ''' </summary>

    Public Overridable ReadOnly Property AddedOn As DateTime Implements IBusinessIntelligenceMembershipGoal.AddedOn
        Get
            ' Read-only here, like the other audit fields. It reflects the stored value as loaded.
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property

    ' Property: ChangedBy
    ''' <summary>
    ''' Updated by (who did last update)
    ''' </summary>

    Public Overridable ReadOnly Property ChangedBy As String Implements IBusinessIntelligenceMembershipGoal.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    ' Property: ChangedOn
    ''' <summary>
    ''' Updated on (when)
    ''' </summary>

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements IBusinessIntelligenceMembershipGoal.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property

    ' Property: ConcurrencyId
    ''' <summary>
    ''' Concurrency Checking. This number is increased by one with each update.
    ''' </summary>

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IBusinessIntelligenceMembershipGoal.ConcurrencyId
        Get
            ' Read-only here. This class never changes it, so it holds the value the object was
            ' loaded with.
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property

    ' Property: DimCategoryInfo
    ''' <summary>
    ''' (CALNENIX.IBusinessIntelligenceDimCategory) Represents the value and text,configuration for category
    ''' (System.Object) This is a one to one relationship
    ''' </summary>

    Public Overridable ReadOnly Property DimCategoryInfo As IBusinessIntelligenceDimCategory Implements IBusinessIntelligenceMembershipGoal.DimCategoryInfo
        Get
            ' Read-only and not in PropertyNames. It is reached through the object, not bound as a
            ' column.
            Return Getter(Of IBusinessIntelligenceDimCategory)("DimCategoryInfo")
        End Get
    End Property

#Region "Property Descriptors"
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB sizes arrays by upper bound, so (24) gives 25 slots, indexes 0 to 24. Adding a
        ' bindable property means raising this bound and giving the new name the next index.
        Dim PropertyNames(24) As String
        ' One slot holds the single filter attribute passed to GetProperties.
        Dim Attributes(0) As Attribute

        ' The index order here is the order the descriptors come back in, so moving a line changes
        ' the column order for any binding that uses them.
        PropertyNames(0) = "OrganizationId"
        PropertyNames(1) = "OrganizationUnitId"
        PropertyNames(2) = "MemberGroup"
        PropertyNames(3) = "Level1"
        PropertyNames(4) = "CategoryKey"
        PropertyNames(5) = "YearGoalValue"
        PropertyNames(6) = "JanGoalValue"
        PropertyNames(7) = "FebGoalValue"
        PropertyNames(8) = "MarGoalValue"
        PropertyNames(9) = "AprGoalValue"
        PropertyNames(10) = "MayGoalValue"
        PropertyNames(11) = "JunGoalValue"
        PropertyNames(12) = "JulGoalValue"
        PropertyNames(13) = "AugGoalValue"
        PropertyNames(14) = "SepGoalValue"
        PropertyNames(15) = "OctGoalValue"
        PropertyNames(16) = "NovGoalValue"
        PropertyNames(17) = "DecGoalValue"
        PropertyNames(18) = "GoalLowRange"
        PropertyNames(19) = "GoalMediumRange"
        PropertyNames(20) = "AddedBy"
        PropertyNames(21) = "AddedOn"
        PropertyNames(22) = "ChangedBy"
        PropertyNames(23) = "ChangedOn"
        PropertyNames(24) = "ConcurrencyId"


        Attributes(0) = New BindableAttribute(True)

        ' Only the properties in the interface's API type that carry BindableAttribute(True) are
        ' returned, then ordered by PropertyNames. MemberGroupString and DimCategoryInfo are not
        ' named in PropertyNames, so that list does not set their place.
        Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IBusinessIntelligenceMembershipGoal)), Attributes).Sort(PropertyNames)
    End Function
#End Region

End Class
End Namespace
