' Business object for one fund-raising event budget. Each data property reads and writes through
' the base class's Getter and Setter, keyed by a field-name string, so storage and retrieval are
' decided by BusinessObject rather than here. The two capability flags are Friend fields that only
' code in this assembly can set, and they are not stored through Setter. DeleteBudgetDetail always
' throws in this class and points callers to the base layer. PropertyDescriptors returns the
' bindable properties, ordered for display or binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances be
    ''' serialized as well as built from a collection, a row or a schema.
    ''' </summary>
    <Serializable()> _
    <Description("Fund Raising Event Budget")> _
    Public Class FundRaisingEventBudget
        Inherits BusinessObject
        Implements IFundRaisingEventBudget

        ''' <summary>
        ''' Assigned directly by other code in this assembly, not read from the row. Until something
        ''' assigns it, CanAddExpense reports False, the Boolean default.
        ''' </summary>
        Friend _CanAddExpense As Boolean
        ''' <summary>
        ''' Like _CanAddExpense, this stays False unless code in this assembly sets it, and
        ''' AllowEditBudgetTemplate simply returns it.
        ''' </summary>
        Friend _AllowEditBudgetTemplate As Boolean

#Region "  Public Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing for the row. What the base does when it has a container but no row is
            ' decided in BusinessObject.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Binds the object to an existing DataRow inside its owning collection.
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        'Remoting Serialization
        Public Sub New(ByVal info As SerializationInfo, _
                        ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'Public Constructors

#Region " Public Properties "

        ''' <summary>
        ''' Tells the base which collection type holds this object, here FundRaisingEventBudgets.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingEventBudgets)
            End Get
        End Property

        <DescriptionAttribute("Fund Raising Event Budget Id.")> _
        Public Overridable Property FundRaisingEventBudgetId() As Long Implements IFundRaisingEventBudget.FundRaisingEventBudgetId
            Get
                ' The Object from Getter is cast to Long. A Nothing result becomes 0, and a value
                ' of another type makes CType throw.
                Return CType(Getter("FundRaisingEventBudgetId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Every setter follows this pattern: it hands the value to the base under the same
                ' key its getter reads.
                Setter("FundRaisingEventBudgetId", Value)
            End Set
        End Property

        <DescriptionAttribute("Fund Raising Event Budget Description.")> _
        Public Overridable Property Description() As String Implements IFundRaisingEventBudget.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        <DescriptionAttribute("Last calculation date for fund raising event budget.")> _
        Public Overridable Property LastCalculationDate() As Date Implements IFundRaisingEventBudget.LastCalculationDate
            Get
                Return CType(Getter("LastCalculationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("LastCalculationDate", Value)
            End Set
        End Property

        <DescriptionAttribute("The Previous Fund Raising Event Budget Id")> _
        Public Overridable Property PreviousYearBudgetId() As Long Implements IFundRaisingEventBudget.PreviousYearBudgetId
            Get
                ' Holds an Id, not an object. Nothing here checks that it refers to an existing
                ' budget.
                Return CType(Getter("PreviousYearBudgetId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("PreviousYearBudgetId", Value)
            End Set
        End Property

        <DescriptionAttribute("Event Detail Id")> _
        Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventBudget.FundRaisingEventDetailId
            Get
                Return CType(Getter("FundRaisingEventDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only and fetched through Getter like a field. This class has no Setter for it, so
        ''' the collection cannot be replaced through this property.
        ''' </summary>
        Public Overridable ReadOnly Property EventBudgetDetails() As IFundRaisingEventBudgetDetails Implements IFundRaisingEventBudget.EventBudgetDetails
            Get
                Return CType(Getter("EventBudgetDetails"), IFundRaisingEventBudgetDetails)
            End Get
        End Property

        <DescriptionAttribute("Organization Id - It is the unique identifier of the organization")> _
        Public Overridable Property OrganizationId() As String Implements IFundRaisingEventBudget.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <DescriptionAttribute("Organization Unit Identifier - It is the unique identifier for the school or district")> _
        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingEventBudget.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties AddedBy through ChangedOn are read-only here, so this class gives
        ''' callers no way to write them.
        ''' </summary>
        <DescriptionAttribute("User Id of the person on behalf of the system added the record.")> _
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        <DescriptionAttribute("Date on which system added this record.")> _
        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        <DescriptionAttribute("User Id of the Person on behalf of the system changed the record")> _
        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        <DescriptionAttribute("Date on which system updated the record for the latest change")> _
        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields. Its value comes from the base storage under the key
        ''' "ConcurrencyId".
        ''' </summary>
        <DescriptionAttribute("Concurrency Id")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        <DescriptionAttribute("Fund Raising Event Budget Template Id")> _
        Public Overridable Property FundRaisingEventBudgetTemplateId() As Long Implements IFundRaisingEventBudget.FundRaisingEventBudgetTemplateId
            Get
                Return CType(Getter("FundRaisingEventBudgetTemplateId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventBudgetTemplateId", Value)
            End Set
        End Property

        ''' <summary>
        ''' A related object fetched through Getter by key. It is not in the PropertyDescriptors
        ''' sort list, so it falls after the listed names.
        ''' </summary>
        Public Overridable ReadOnly Property EventBudgetTemplateInfo() As IFundRaisingEventBudgetTemplate Implements IFundRaisingEventBudget.EventBudgetTemplateInfo
            Get
                Return CType(Getter("EventBudgetTemplateInfo"), IFundRaisingEventBudgetTemplate)
            End Get
        End Property

        Public Overridable ReadOnly Property EventDetailInfo() As IFundRaisingEventDetail Implements IFundRaisingEventBudget.EventDetailInfo
            Get
                Return CType(Getter("EventDetailInfo"), IFundRaisingEventDetail)
            End Get
        End Property

        Public Overridable ReadOnly Property CanAddExpense() As Boolean Implements IFundRaisingEventBudget.CanAddExpense
            Get
                ' Returns the Friend field directly, with no Getter call, so its value does not
                ' come from the row.
                Return _CanAddExpense
            End Get
        End Property

        Public Overridable ReadOnly Property AllowEditBudgetTemplate() As Boolean Implements IFundRaisingEventBudget.AllowEditBudgetTemplate
            Get
                Return _AllowEditBudgetTemplate
            End Get
        End Property

#End Region 'Public Properties

#Region " Public Methods "

        '''<summary>
        ''' Delete a budget detail linked to a custom budget template
        ''' </summary>
        ''' <param name="BudgetID">Selected Budget ID</param>
        ''' <param name="BudgetAccount">Selected Budget Account</param>
        Public Overridable Function DeleteBudgetDetail(ByVal BudgetID As Long, ByVal BudgetAccount As String) As Boolean Implements IFundRaisingEventBudget.DeleteBudgetDetail
            ' Overridable so a derived type can supply the delete. This version always throws
            ' NotImplementedException, whatever arguments it receives.
            Throw New NotImplementedException(" DeleteBudgetDetail is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region 'Public Methods

#Region "Property Descriptors"

        ''' <summary>
        ''' Shared, so descriptors can be built without an instance, for example before any row is
        ''' loaded.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Attrib(0) As Attribute
            ' VB array bounds are upper indexes, so SortOrder(12) holds 13 names, indexes 0 to 12.
            ' Every stored scalar property is listed, but EventBudgetDetails,
            ' EventBudgetTemplateInfo, EventDetailInfo, CanAddExpense and AllowEditBudgetTemplate
            ' are not.
            Dim SortOrder(12) As String
            SortOrder(0) = "FundRaisingEventBudgetId"
            SortOrder(1) = "Description"
            SortOrder(2) = "LastCalculationDate"
            SortOrder(3) = "PreviousYearBudgetId"
            SortOrder(4) = "FundRaisingEventDetailId"
            SortOrder(5) = "OrganizationId"
            SortOrder(6) = "OrganizationUnitId"
            SortOrder(7) = "AddedBy"
            SortOrder(8) = "AddedOn"
            SortOrder(9) = "ChangedBy"
            SortOrder(10) = "ChangedOn"
            SortOrder(11) = "ConcurrencyId"
            SortOrder(12) = "FundRaisingEventBudgetTemplateId"

            ' A one-element filter, so only properties marked Bindable(True) are requested.
            Attrib(0) = New BindableAttribute(True)
            ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in
            ' array order, then sorts any remaining properties alphabetically. A listed name the
            ' filter did not return is skipped.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IFundRaisingEventBudget)), Attrib).Sort(SortOrder)
        End Function

#End Region 'Property Descriptors

    End Class 'FundRaisingEventBudget

End Namespace 'CALNENIX.API.Generated.FundRaisingInfo
