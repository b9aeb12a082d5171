' Defines one sales territory sales rep goal record: keys, territory, rep, goal period, date
' range, amount, comments and read-only audit fields. It also exposes a linked sales territory
' sales rep record. Every property reads and writes through the inherited Getter and Setter, keyed
' by a field name string, so those strings must match the names the base class uses. The
' constructors hand their arguments straight to the base class, which holds the record's state.
' PropertyDescriptors gives data binding a filtered, ordered list of the bindable properties
' without needing an instance.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Sales Force Automation Sales Territory Sales Rep Goal
    ''' </summary>
    <Serializable()>
    <ComponentModel.Description("Sales Force Automation Sales Territory Sales Rep Goal")>
    Public Class SalesForceAutomationSalesTerritorySalesRepGoal
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoal
#Region "Constructors"
        ''' <summary>
        ''' Creates a record with no container, leaving all state set-up to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Creates a record inside the given collection with no backing row, by passing a typed
        ''' Nothing as the row to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub
        ''' <summary>
        ''' Attaches the record to an existing collection and data row, so the field getters work
        ''' against that row's values from the start.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the record from a schema rather than a collection or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Serialization constructor that the runtime calls when deserializing this Serializable
        ''' type; the base class restores the state from info.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region
        ''' <summary>
        ''' Tells the base class which collection type holds these records, here the plural goal
        ''' collection class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(SalesForceAutomationSalesTerritorySalesRepGoals)
            End Get
        End Property
        ''' <summary>
        ''' Sales Force Automation Sales Territory Sales Rep Goal Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [SalesTerritorySalesRepGoalId] As Long Implements ISalesForceAutomationSalesTerritorySalesRepGoal.SalesTerritorySalesRepGoalId
            Get
                ' The field name passed to Getter and Setter must be spelled identically in both,
                ' or reads and writes would address different fields.
                Return [Getter]("SalesTerritorySalesRepGoalId")
            End Get
            Set
                [Setter]("SalesTerritorySalesRepGoalId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Sales Force Automation Sales Territory Sales Rep Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [SalesTerritorySalesRepId] As Long Implements ISalesForceAutomationSalesTerritorySalesRepGoal.SalesTerritorySalesRepId
            Get
                Return [Getter]("SalesTerritorySalesRepId")
            End Get
            Set
                [Setter]("SalesTerritorySalesRepId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Organization Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [OrganizationId] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.OrganizationId
            Get
                Return [Getter]("OrganizationId")
            End Get
            Set
                [Setter]("OrganizationId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Organization Unit Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [OrganizationUnitId] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.OrganizationUnitId
            Get
                Return [Getter]("OrganizationUnitId")
            End Get
            Set
                [Setter]("OrganizationUnitId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Sales Territory
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [SalesTerritory] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.SalesTerritory
            Get
                Return [Getter]("SalesTerritory")
            End Get
            Set
                [Setter]("SalesTerritory", Value)
            End Set
        End Property
        ''' <summary>
        ''' Sales Rep Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [SalesRepId] As Long Implements ISalesForceAutomationSalesTerritorySalesRepGoal.SalesRepId
            Get
                Return [Getter]("SalesRepId")
            End Get
            Set
                [Setter]("SalesRepId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Goal Period Code
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [GoalPeriodCode] As ICode Implements ISalesForceAutomationSalesTerritorySalesRepGoal.GoalPeriodCode
            Get
                ' Holds the typed code object; GoalPeriodCodeString below is a text view over this
                ' same field.
                Return [Getter]("GoalPeriodCode")
            End Get
            Set
                [Setter]("GoalPeriodCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Not Overridable and not part of the interface, so it exists only on this class.
        ''' PropertyDescriptors leaves it out of its ordering list.
        ''' </summary>
        <Bindable(True)>
        Public Property [GoalPeriodCodeString] As String
            Get
                ' Reads the same field as GoalPeriodCode, but passes True as a second argument to
                ' Getter so a string is returned.
                Return [Getter]("GoalPeriodCode", True)
            End Get
            Set(value As String)
                ' Looks the text up in the List of the current GoalPeriodCode object and converts
                ' the match with ToCodeObject. The string form therefore always goes through the
                ' typed GoalPeriodCode setter.
                GoalPeriodCode = GoalPeriodCode.List(value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' Begin Date
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [BeginDate] As Date Implements ISalesForceAutomationSalesTerritorySalesRepGoal.BeginDate
            Get
                Return [Getter]("BeginDate")
            End Get
            Set
                [Setter]("BeginDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' End Date
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [EndDate] As Date Implements ISalesForceAutomationSalesTerritorySalesRepGoal.EndDate
            Get
                Return [Getter]("EndDate")
            End Get
            Set
                [Setter]("EndDate", Value)
            End Set
        End Property
        ''' <summary>
        ''' Goal Amount
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [GoalAmount] As Decimal Implements ISalesForceAutomationSalesTerritorySalesRepGoal.GoalAmount
            Get
                Return [Getter]("GoalAmount")
            End Get
            Set
                [Setter]("GoalAmount", Value)
            End Set
        End Property
        ''' <summary>
        ''' Comments
        ''' </summary>
        <Bindable(True)>
        Public Overridable Property [Comments] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.Comments
            Get
                Return [Getter]("Comments")
            End Get
            Set
                [Setter]("Comments", Value)
            End Set
        End Property
        ''' <summary>
        ''' Added By
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [AddedBy] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.AddedBy
            Get
                ' This audit field and the ones that follow have no setter here, so this class
                ' gives callers no way to change them.
                Return [Getter]("AddedBy")
            End Get
        End Property
        ''' <summary>
        ''' Added On
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [AddedOn] As Date Implements ISalesForceAutomationSalesTerritorySalesRepGoal.AddedOn
            Get
                Return [Getter]("AddedOn")
            End Get
        End Property
        ''' <summary>
        ''' Changed By
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [ChangedBy] As String Implements ISalesForceAutomationSalesTerritorySalesRepGoal.ChangedBy
            Get
                Return [Getter]("ChangedBy")
            End Get
        End Property
        ''' <summary>
        ''' Changed On
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [ChangedOn] As Date Implements ISalesForceAutomationSalesTerritorySalesRepGoal.ChangedOn
            Get
                Return [Getter]("ChangedOn")
            End Get
        End Property
        ''' <summary>
        ''' Concurrency Id
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [ConcurrencyId] As Long Implements ISalesForceAutomationSalesTerritorySalesRepGoal.ConcurrencyId
            Get
                ' Read-only concurrency value. Its setter, if any, is not on this class, so only
                ' the base class or storage layer can change it.
                Return [Getter]("ConcurrencyId")
            End Get
        End Property
        ''' <summary>
        ''' CALNENIX.API.SalesForceAutomationInfo.SalesForceAutomationSalesTerritorySalesRep
        ''' </summary>
        <Bindable(True)>
        Public Overridable ReadOnly Property [SFASalesTerritorySalesRepInfo] As ISalesForceAutomationSalesTerritorySalesRep Implements ISalesForceAutomationSalesTerritorySalesRepGoal.SFASalesTerritorySalesRepInfo
            Get
                ' Read-only link to the related sales territory sales rep record, fetched through
                ' Getter under its own name instead of a column name. It is not in the
                ' PropertyDescriptors ordering list.
                Return [Getter]("SFASalesTerritorySalesRepInfo")
            End Get
        End Property
        ''' <summary>
        ''' Shared and Shadows, so callers get descriptors from the type alone, and this version
        ''' hides the base class member of the same name.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Lists sixteen property names in the order that binding consumers should see.
            ' GoalPeriodCodeString and SFASalesTerritorySalesRepInfo are not in the list.
            Dim cols() As String = {"SalesTerritorySalesRepGoalId", "SalesTerritorySalesRepId", "OrganizationId", "OrganizationUnitId",
                             "SalesTerritory", "SalesRepId", "GoalPeriodCode", "BeginDate",
                             "EndDate", "GoalAmount", "Comments", "AddedBy",
                             "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' Acts as a filter so that only members marked Bindable(True) are returned.
            Dim attrs() As System.Attribute = {New BindableAttribute(True)}

            ' Resolves the concrete type registered for the interface instead of using this class
            ' directly. It asks the type cache for that type's bindable properties and passes the
            ' names array to Sort to fix their order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritorySalesRepGoal)), attrs).Sort(cols)

        End Function
    End Class
End Namespace
