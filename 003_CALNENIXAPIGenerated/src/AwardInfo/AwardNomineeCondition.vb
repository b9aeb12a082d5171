Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo

    '''<Summary>
    ''' Award Nominee Condition
    '''</Summary>
    <Serializable> _
    <System.ComponentModel.Description("Award Nominee Condition")> _
    Public Class AwardNomineeCondition
        Inherits BusinessObject
        Implements IAwardNomineeCondition


        '''<Summary>
        ''' Default constructor for AwardNomineeCondition
        ''' </Summary>
        Public Sub New()
            MyBase.New
        End Sub

        '''<Summary>
        ''' Creates new AwardNomineeCondition object with specified container
        ''' </Summary>
        ''' <param name="Container">Container of the new AwardNomineeCondition object</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passing Nothing for the row is what marks this as a new object rather than one
            ' loaded from existing data.
            MyBase.New(Container, Nothing)
        End Sub

        '''<Summary>
        ''' Creates existing AwardNomineeCondition object with specified container and data row
        ''' </Summary>
        ''' <param name="Container">Existing AwardNomineeCondition container</param>
        ''' <param name="Row">Existing AwardNomineeCondition data row with data</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' This row carries the existing data that the Getter calls read from.
            MyBase.New(Container, Row)
        End Sub

        '''<Summary>
        ''' Creates new AwardNomineeCondition object with empty data row and specified table schema
        ''' </Summary>
        '''<param name="Schema">Table Schema for AwardNomineeCondition object (does not contain any data)</param>
        Public Sub New(ByVal Schema As ISchema)
            ' The schema gives an empty row with the table layout and no data.
            MyBase.New(Schema)
        End Sub

        '''<Summary>
        ''' Serialization Constructor for AwardNomineeCondition
        ''' </Summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This is required for the Serializable attribute, so that deserialization can rebuild
            ' the object through the base class.
            MyBase.New(info, context)
        End Sub

        '''<summary>
        ''' Type for AwardNomineeConditions
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' This is the collection type paired with this object.
                Return GetType(AwardNomineeConditions)
            End Get
        End Property


        '''<Summary>
        ''' Gets or sets the OrganizationId (max length: 2)
        ''' </Summary>
        '''<value >Data Type: System.String</value>
        Public Overridable Property OrganizationId As String Implements IAwardNomineeCondition.OrganizationId
            Get
                ' The key string must match the underlying column name. Renaming the property must
                ' keep this key unchanged.
                Return Getter("OrganizationId")
            End Get
            Set(Value As String)
                ' This setter does no length check, so the value reaches Setter exactly as given.
                Setter("OrganizationId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the OrganizationUnitId (max length: 4)
        ''' </Summary>
        '''<value >Data Type: System.String</value>
        Public Overridable Property OrganizationUnitId As String Implements IAwardNomineeCondition.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the AwardNomineeConditionId 
        ''' </Summary>
        '''<value >Data Type: System.Int64</value>
        Public Overridable Property AwardNomineeConditionId As Long Implements IAwardNomineeCondition.AwardNomineeConditionId
            Get
                Return Getter("AwardNomineeConditionId")
            End Get
            Set(Value As Long)
                Setter("AwardNomineeConditionId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the AwardId 
        ''' </Summary>
        '''<value >Data Type: System.Int64</value>
        Public Overridable Property AwardId As Long Implements IAwardNomineeCondition.AwardId
            Get
                Return Getter("AwardId")
            End Get
            Set(Value As Long)
                Setter("AwardId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the AwardConditionId 
        ''' </Summary>
        '''<value >Data Type: System.Int64</value>
        Public Overridable Property AwardConditionId As Long Implements IAwardNomineeCondition.AwardConditionId
            Get
                Return Getter("AwardConditionId")
            End Get
            Set(Value As Long)
                Setter("AwardConditionId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the AwardNomineeId 
        ''' </Summary>
        '''<value >Data Type: System.Int64</value>
        Public Overridable Property AwardNomineeId As Long Implements IAwardNomineeCondition.AwardNomineeId
            Get
                Return Getter("AwardNomineeId")
            End Get
            Set(Value As Long)
                Setter("AwardNomineeId", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the ValidatedFlag 
        ''' </Summary>
        '''<value >Data Type: System.Boolean</value>
        Public Overridable Property ValidatedFlag As Boolean Implements IAwardNomineeCondition.ValidatedFlag
            Get
                ' Setting this flag does not fill in ValidatedBy or ValidationDate. The three
                ' values are stored independently.
                Return Getter("ValidatedFlag")
            End Get
            Set(Value As Boolean)
                Setter("ValidatedFlag", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the ValidatedBy (max length: 20)
        ''' </Summary>
        '''<value >Data Type: System.String</value>
        Public Overridable Property ValidatedBy As String Implements IAwardNomineeCondition.ValidatedBy
            Get
                Return Getter("ValidatedBy")
            End Get
            Set(Value As String)
                Setter("ValidatedBy", Value)
            End Set
        End Property

        '''<Summary>
        ''' Gets or sets the ValidationDate 
        ''' </Summary>
        '''<value >Data Type: System.DateTime</value>
        Public Overridable Property ValidationDate As DateTime Implements IAwardNomineeCondition.ValidationDate
            Get
                Return Getter("ValidationDate")
            End Get
            Set(Value As DateTime)
                Setter("ValidationDate", Value)
            End Set
        End Property

        '''<value >Data Type: System.String</value>
        Public Overridable ReadOnly Property AddedBy As String Implements IAwardNomineeCondition.AddedBy
            Get
                ' The audit stamps and ConcurrencyId have no setter, so callers of this class can
                ' only read them.
                Return Getter("AddedBy")
            End Get
        End Property

        '''<value >Data Type: System.DateTime</value>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements IAwardNomineeCondition.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        '''<value >Data Type: System.String</value>
        Public Overridable ReadOnly Property ChangedBy As String Implements IAwardNomineeCondition.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        '''<value >Data Type: System.DateTime</value>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IAwardNomineeCondition.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        '''<value >Data Type: System.Int64</value>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAwardNomineeCondition.ConcurrencyId
            Get
                ' This is read-only like the audit stamps and is exposed for callers through the
                ' interface.
                Return Getter("ConcurrencyId")
            End Get
        End Property

        '''<Summary>
        ''' ProgramCondition (Mandatory Relationship with non-null key)
        ''' </Summary>
        '''<value >Data Type: CALNENIX.API.AwardInfo.IAwardProgramCondition</value>
        Public Overridable ReadOnly Property ProgramCondition As CALNENIX.API.AwardInfo.IAwardProgramCondition Implements IAwardNomineeCondition.ProgramCondition
            Get
                ' The relationship is fetched through Getter by name, just like the plain columns.
                Return Getter("ProgramCondition")
            End Get
        End Property
        '''<Summary>
        ''' ConditionDescription
        ''' </Summary>
        '''<value >Data Type: System.String</value>
        Public Overridable ReadOnly Property ConditionDescription As String Implements IAwardNomineeCondition.ConditionDescription
            Get
                Return _ConditionDescription
            End Get
        End Property
        ''' <summary>
        ''' This value is kept in a field rather than read through Getter. It starts as String.Empty
        ''' rather than Nothing and can only be assigned from inside this assembly.
        ''' </summary>
        Friend _ConditionDescription As String = String.Empty
        '''<Summary>
        ''' ConditionTypeCodeString
        ''' </Summary>
        '''<value >Data Type: System.String</value>
        Public Overridable ReadOnly Property ConditionTypeCodeString As String Implements IAwardNomineeCondition.ConditionTypeCodeString
            Get
                Return _ConditionTypeCodeString
            End Get
        End Property
        ''' <summary>
        ''' This is a field-backed value like ConditionDescription. It reads as String.Empty until
        ''' code in this assembly assigns it.
        ''' </summary>
        Friend _ConditionTypeCodeString As String = String.Empty
        '''<Summary>
        ''' SortOrder
        ''' </Summary>
        '''<value >Data Type: System.Int32</value>
        Public Overridable ReadOnly Property SortOrder As Integer Implements IAwardNomineeCondition.SortOrder
            Get
                Return _SortOrder
            End Get
        End Property
        ''' <summary>
        ''' This is field-backed and reads as 0 until assigned from inside this assembly.
        ''' </summary>
        Friend _SortOrder As Integer

        '''<summary>
        ''' Returns the bindable property descriptors in a fixed order
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Only this attribute array goes to the type cache along with the type.
            ' ProgramCondition, ConditionDescription, ConditionTypeCodeString and SortOrder are
            ' not in the ordered list.
            Dim attributes = New Attribute() {
                New BindableAttribute(True)
            }

            ' These names are matched as plain strings against property names. Renaming a property
            ' without updating this list drops it out of the fixed order. A new bindable property
            ' is not placed here automatically.
            Dim names = {
                "OrganizationId",
                "OrganizationUnitId",
                "AwardNomineeConditionId",
                "AwardId",
                "AwardConditionId",
                "AwardNomineeId",
                "ValidatedFlag",
                "ValidatedBy",
                "ValidationDate",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"
            }

            ' The descriptors come from the API type registered for IAwardNomineeCondition, not
            ' from GetType(AwardNomineeCondition), so a subclass mapped to that interface supplies
            ' them. Sort(names) puts the listed properties first, in list order. Any other
            ' returned property follows in alphabetical order.
            Return Global.App.TypeCache _
                .GetProperties(Global.App.GetAPITypeForInterface(GetType(IAwardNomineeCondition)), attributes) _
                .Sort(names)

        End Function
    End Class
End Namespace
