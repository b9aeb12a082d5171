' Represents one fund raising expense record as a business object. Every property reads or writes
' its value by field name through the base class Getter and Setter, and casts the result to its
' declared type. The audit and concurrency fields have getters only. ContainerType ties each
' instance to the FundRaisingExpenses collection type. The shared PropertyDescriptors method
' exposes the bindable properties of the type the application maps to IFundRaisingExpense, in a
' fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' A FundRaisingExpense object
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Description("FundRaising Expense")> _
    Public Class FundRaisingExpense
        Inherits BusinessObject
        Implements IFundRaisingExpense

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so this builds an object that belongs to a collection but
            ' has no data row.
            MyBase.New(Container, Nothing)
        End Sub

        ' NOTE: Don't use this constructor.  If you need to construct by row only, pass in Nothing for the Container.
        ' This is here only because MyClass.New(Container) won't work when Container is already IBusinessObjectCollection
        ' and reverts back here.
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Standard serialization constructor signature; info and context go to the base class
            ' unchanged, so the base class does all the restoring.
            MyBase.New(info, context)
        End Sub

#End Region

        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                ' Names FundRaisingExpenses as the collection type that holds these objects, as
                ' reported through IBusinessObject.ContainerType.
                Return GetType(FundRaisingExpenses)
            End Get
        End Property

        <Description("FundRaisingExpenseId")> _
        Public Overridable Property FundRaisingExpenseId() As Long Implements IFundRaisingExpense.FundRaisingExpenseId
            Get
                ' Every typed property uses this pattern. The key must match the field name
                ' exactly, and CType converts the returned object. A misspelled key, or a stored
                ' value that cannot convert to Long, fails only at run time.
                Return CType(Getter("FundRaisingExpenseId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' The setter uses the same key as the getter; keeping the two strings identical is
                ' what lets a written value be read back.
                Setter("FundRaisingExpenseId", Value)
            End Set
        End Property
        <Description("OrganizationId")> _
        Public Overridable Property OrganizationId() As String Implements IFundRaisingExpense.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property
        <Description("OrganizationUnitId")> _
        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingExpense.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property
        <Description("ExpenseDate")> _
        Public Overridable Property ExpenseDate() As Date Implements IFundRaisingExpense.ExpenseDate
            Get
                Return CType(Getter("ExpenseDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ExpenseDate", Value)
            End Set
        End Property
        <Description("ExpenseClassCode")> _
        Public Overridable Property ExpenseClassCode() As ICode Implements IFundRaisingExpense.ExpenseClassCode
            Get
                Return CType(Getter("ExpenseClassCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ExpenseClassCode", Value)
            End Set
        End Property
        <Description("ExpenseClassCodeString")> _
        Public Property ExpenseClassCodeString() As String Implements IFundRaisingExpense.ExpenseClassCodeString
            Get
                ' Reads the same ExpenseClassCode key as the typed property, with an extra True
                ' argument. The result is returned without a cast, relying on implicit conversion
                ' to String.
                Return Getter("ExpenseClassCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks the string up in the list of the current code object, converts the entry
                ' with ToCodeObject, and assigns it through the overridable ExpenseClassCode
                ' setter. ExpenseClassCode must already hold a code object; if it is Nothing, the
                ' .List access throws a NullReferenceException.
                ExpenseClassCode = ExpenseClassCode.List.Item(Value).ToCodeObject
            End Set
        End Property
        <Description("Description")> _
        Public Overridable Property Description() As String Implements IFundRaisingExpense.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property
        <Description("ExpenseAmount")> _
        Public Overridable Property ExpenseAmount() As Decimal Implements IFundRaisingExpense.ExpenseAmount
            Get
                Return CType(Getter("ExpenseAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("ExpenseAmount", Value)
            End Set
        End Property
        <Description("ExpenseReference")> _
        Public Overridable Property ExpenseReference() As String Implements IFundRaisingExpense.ExpenseReference
            Get
                Return CType(Getter("ExpenseReference"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ExpenseReference", Value)
            End Set
        End Property
        <Description("Campaign")> _
        Public Overridable Property Campaign() As String Implements IFundRaisingExpense.Campaign
            Get
                Return CType(Getter("Campaign"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Campaign", Value)
            End Set
        End Property
        <Description("Fund")> _
        Public Overridable Property Fund() As String Implements IFundRaisingExpense.Fund
            Get
                Return CType(Getter("Fund"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Fund", Value)
            End Set
        End Property
        <Description("Appeal")> _
        Public Overridable Property Appeal() As String Implements IFundRaisingExpense.Appeal
            Get
                Return CType(Getter("Appeal"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Appeal", Value)
            End Set
        End Property
        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so this
        ''' class gives no way to write them.
        ''' </summary>
        <Description("AddedBy")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingExpense.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        <Description("AddedOn")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingExpense.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        <Description("ChangedBy")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingExpense.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        <Description("ChangedOn")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingExpense.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        <Description("ConcurrencyId")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingExpense.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' FundInfo, AppealInfo and CampaignInfo return the Getter result without CType, so the
        ''' stored value must already be of the interface type. None of the three is in the
        ''' PropertyDescriptors sort list.
        ''' </summary>
        <Description("This property only exists in the implementation.  It returns the associated FoundRaisingFund object.  Only valid in PublicData FundRaisingExpense objects")> _
        Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IFundRaisingExpense.FundInfo
            Get
                Return Getter("FundInfo")
            End Get
        End Property

        <Description("This property only exists in the implementation.  It returns the associated FoundRaisingAppeal object.  Only valid in PublicData FundRaisingExpense objects")> _
        Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IFundRaisingExpense.AppealInfo
            Get
                Return Getter("AppealInfo")
            End Get
        End Property

        <Description("This property only exists in the implementation.  It returns the associated FoundRaisingCampaign object.  Only valid in PublicData FundRaisingExpense objects")> _
        Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IFundRaisingExpense.CampaignInfo
            Get
                Return Getter("CampaignInfo")
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' Sixteen names in display order. Any filtered property missing from this list, such
            ' as ExpenseClassCodeString, is placed after these by
            ' PropertyDescriptorCollection.Sort, in its default alphabetical order.
            Dim Sort() As String = {"FundRaisingExpenseId", "OrganizationId", "OrganizationUnitId", "ExpenseDate", "ExpenseClassCode", _
                        "Description", "ExpenseAmount", "ExpenseReference", "Campaign", "Fund", "Appeal", "AddedBy", "AddedOn", "ChangedBy", _
                        "ChangedOn", "ConcurrencyId"}

            ' Bounds in VB arrays are inclusive, so (0) declares one element: the
            ' BindableAttribute(True) filter.
            Dim MyAttributes(0) As Attribute
            MyAttributes(0) = New ComponentModel.BindableAttribute(True)
            ' Assigning to the function name stores the unsorted collection in the implicit return
            ' variable; the explicit Return below is what hands back the sorted one.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingExpense)), MyAttributes)

            ' Sort returns a new collection instead of reordering in place, so its result must be
            ' the value returned.
            Return PropertyDescriptors.Sort(Sort)

        End Function

    End Class

End Namespace
