' Defines one line of a fund raising event budget template as a serializable business object.
' Every persisted property reads and writes a named value through the inherited Getter and Setter
' and casts the result to its declared type. BudgetAccountName is the exception and is held in a
' field of this class. A detail is tied to its template by FundRaisingEventBudgetTemplateId, which
' the template collection's schema pairs with the template key in an owned relationship. The
' shared PropertyDescriptors function gives binding code an ordered set of the bindable
' properties.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports CALNENIX.API.Core
Imports CALNENIX.API.FinancialInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Security
Imports CALNENIX.API.CALNENIXServices
Imports CALNENIX.API.Utility
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace FundRaisingInfo

    <Serializable()>
    <Description("Fund Raising Event Budget Template Detail")>
    Public Class FundRaisingEventBudgetTemplateDetail
        Inherits BusinessObject
        Implements IFundRaisingEventBudgetTemplateDetail

        ''' <summary>
        ''' Each constructor only forwards to BusinessObject, so setup for each source (a container,
        ''' a container with a data row, a schema, or serialized data) happens in the base; code
        ''' added here runs after it.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub
        Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor, and it hands the stored data straight to the
        ''' base without reading anything itself.
        ''' </summary>
        Sub New(info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Reports FundRaisingEventBudgetTemplateDetails as the collection type for this object,
        ''' rather than a general container type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(FundRaisingEventBudgetTemplateDetails)
            End Get
        End Property

        ''' <summary>
        ''' This is the link to the owning template: the template schema's relationship pair matches
        ''' the template's FundRaisingEventBudgetTemplateId to this property, so the value must
        ''' equal the parent's key for the two to be joined.
        ''' </summary>
        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable Property FundRaisingEventBudgetTemplateId As Long Implements IFundRaisingEventBudgetTemplateDetail.FundRaisingEventBudgetTemplateId
            Get
                ' CLng turns a Nothing result into 0, so an id that was never set reads as 0.
                Return CLng(Getter("FundRaisingEventBudgetTemplateId"))
            End Get
            Set
                Setter("FundRaisingEventBudgetTemplateId", Value)
            End Set
        End Property

        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable Property OrganizationId As String Implements IFundRaisingEventBudgetTemplateDetail.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property

        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable Property OrganizationUnitId As String Implements IFundRaisingEventBudgetTemplateDetail.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <BindingSortPosition(1), BindingGridPosition(9)>
        Public Overridable Property DetailDescription As String Implements IFundRaisingEventBudgetTemplateDetail.DetailDescription
            Get
                Return CStr(Getter("DetailDescription"))
            End Get
            Set
                Setter("DetailDescription", Value)
            End Set
        End Property

        <BindingSortPosition(4), BindingGridPosition(3)>
        Public Overridable Property RequiredItemFlag As Boolean Implements IFundRaisingEventBudgetTemplateDetail.RequiredItemFlag
            Get
                ' CBool turns a Nothing result into False, so an unset flag reads as not required.
                Return CBool(Getter("RequiredItemFlag"))
            End Get
            Set
                Setter("RequiredItemFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties from here through ConcurrencyId have no setter, so
        ''' callers of this type can only read whatever the base storage holds for them.
        ''' </summary>
        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventBudgetTemplateDetail.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IFundRaisingEventBudgetTemplateDetail.AddedOn
            Get
                ' CDate turns a Nothing result into the default Date, so an unset timestamp reads
                ' as midnight of year 1 and does not raise an error.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        <BindingSortPosition(2), BindingGridPosition(4)>
        Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventBudgetTemplateDetail.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        <BindingSortPosition(2), BindingGridPosition(3)>
        Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IFundRaisingEventBudgetTemplateDetail.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        <BindingSortPosition(8), BindingGridPosition(0)>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventBudgetTemplateDetail.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        <BindingSortPosition(1), BindingGridPosition(1)>
        Public Overridable Property Account As String Implements IFundRaisingEventBudgetTemplateDetail.Account
            Get
                Return CStr(Getter("Account"))
            End Get
            Set
                Setter("Account", Value)
            End Set
        End Property

        <BindingSortPosition(20), BindingGridPosition(0)>
        Public Overridable Property CompanyNumber As String Implements IFundRaisingEventBudgetTemplateDetail.CompanyNumber
            Get
                Return CStr(Getter("CompanyNumber"))
            End Get
            Set
                Setter("CompanyNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the detail's own key. It is key position 1, defaults to 0, is required, and is
        ''' kept out of binding displays by BindingNeverVisibleAttribute.
        ''' </summary>
        <PrimaryKey(1), BindingDefaultValueAttribute(0), BindingNeverVisibleAttribute()>
        <Required()> <BindingSortPosition(0), BindingGridPosition(0)> <BindingCaption("Budget Detail Id")>
        Public Overridable Property FundRaisingEventBudgetTemplateDetailId As Long Implements IFundRaisingEventBudgetTemplateDetail.FundRaisingEventBudgetTemplateDetailId
            Get
                Return CLng(Getter("FundRaisingEventBudgetTemplateDetailId"))
            End Get
            Set
                Setter("FundRaisingEventBudgetTemplateDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The property is read-only and hidden from browsing and grids. The stored object is cast
        ''' with CType, so Nothing comes back as Nothing, while a value of any type not implementing
        ''' IFundRaisingEventAccounts throws InvalidCastException.
        ''' </summary>
        <BindingSortPosition(3), BindingGridPosition(0), BindingBrowsable(False), BindingGridVisible(False)>
        Public Overridable ReadOnly Property EventAccountInfo As IFundRaisingEventAccounts Implements IFundRaisingEventBudgetTemplateDetail.EventAccountInfo
            Get
                Return CType(Getter("EventAccountInfo"), IFundRaisingEventAccounts)
            End Get
        End Property

        ''' <summary>
        ''' Unlike the other properties, this value lives in a field of the instance, not in the
        ''' named base storage. It starts as an empty string, skips the Getter and Setter path
        ''' entirely, and is not named in the PropertyDescriptors sort list.
        ''' </summary>
        Friend _BudgetAccountName As String = String.Empty
        Public Overridable Property BudgetAccountName As String Implements IFundRaisingEventBudgetTemplateDetail.BudgetAccountName
            Get
                Return _BudgetAccountName
            End Get
            Set
                _BudgetAccountName = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets the properties of the type App maps IFundRaisingEventBudgetTemplateDetail to, using
        ''' the cache, and orders them for binding. Sort with a name array puts the thirteen names
        ''' in saProperties first, in that order, and places any other returned property after them
        ''' alphabetically.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim saProperties() As String = {"FundRaisingEventBudgetTemplateId", "OrganizationId", "OrganizationUnitId", "DetailDescription",
                                            "RequiredItemFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "Account", "CompanyNumber", "FundRaisingEventBudgetTemplateDetailId"}
            Dim saAttributes() As Attribute = {New BindableAttribute(True)}
            ' saAttributes is passed to App.TypeCache.GetProperties together with the mapped type.
            ' Sort only orders descriptors that are present, so a listed name missing from the
            ' returned collection simply does not appear.
            Dim Properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetTemplateDetail)), saAttributes)
            Return Properties.Sort(saProperties)
        End Function

    End Class

End Namespace
