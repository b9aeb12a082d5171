' Represents one task of a fund-raising prospect moves plan as a business object. Its stored
' fields are read and written through the inherited Getter and Setter, keyed by field-name
' strings, then cast to the typed values the interface declares. Code fields such as task type,
' task status and letter come in pairs: a typed ICode property, and a String property that reads
' the same key and writes back by resolving the string through the current code's list. A second
' group of values lives in Friend fields instead of the data store, so other code in the same
' assembly fills them while this class exposes them read-only. The shared PropertyDescriptors
' function supplies the bindable properties in a fixed order.
#Region " Imports "
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

#End Region

Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, and Description
    ''' supplies the text that component-model tools show for this type.
    ''' </summary>
    <Serializable(), _
     Description("Fund Raising Prospect Moves Plan Task")> _
    Public Class FundRaisingProspectMovesPlanTask
        Inherits BusinessObject

        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask

#Region " Construction "
        ''' <summary>
        ''' Defers entirely to BusinessObject, so no container, row or schema is attached at
        ''' construction.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes Nothing as the row, so the object joins a collection with no existing DataRow
        ''' behind it; use the two-argument form when wrapping loaded data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches the object to both its owning collection and an existing DataRow, the path
        ''' taken for rows that are already loaded.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, _
ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The runtime serializer finds this constructor by its exact (SerializationInfo,
        ''' StreamingContext) signature, so the parameter list must not change.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region
#Region " Properties "
        ''' <summary>
        ''' Names the plural collection class that holds these tasks, for base-class code that needs
        ''' to know the container type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FundRaisingProspectMovesPlanTasks)
            End Get
        End Property
        ''' <summary>
        ''' Each stored property passes its own name as the Getter key and casts the result; when
        ''' Getter returns Nothing, CType yields the type's default, so a missing plan id reads as 0
        ''' rather than failing. Key strings are not checked at compile time, so a misspelled key
        ''' only shows up at run time.
        ''' </summary>
        Public Overridable Property FundRaisingProspectMovesPlanId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.FundRaisingProspectMovesPlanId
            Get
                Return CType(Getter("FundRaisingProspectMovesPlanId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingProspectMovesPlanId", Value)
            End Set
        End Property

        Public Overridable Property TaskName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskName
            Get
                Return CType(Getter("TaskName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("TaskName", Value)
            End Set
        End Property

        ''' <summary>
        ''' An Integer position; like every value-type property here, a Nothing from Getter reads as
        ''' 0.
        ''' </summary>
        Public Overridable Property TaskSortOrder() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskSortOrder
            Get
                Return CType(Getter("TaskSortOrder"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("TaskSortOrder", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stores the typed code under "TaskTypeCode"; TaskTypeCodeString reads and writes that
        ''' same key, so a change through either one is seen by both.
        ''' </summary>
        Public Overridable Property TaskTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskTypeCode
            Get
                Return CType(Getter("TaskTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("TaskTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter uses the two-argument Getter with True on the same key and casts the result
        ''' to String. The setter looks up the string in the list of the code currently assigned,
        ''' then assigns the resulting code object through TaskTypeCode. The write therefore goes
        ''' through the same Setter call as a direct code assignment. Unlike the typed property,
        ''' this one is not Overridable.
        ''' </summary>
        Public Property TaskTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskTypeCodeString
            Get
                Return CType(Getter("TaskTypeCode", True), String)
            End Get
            Set(ByVal value As String)
                TaskTypeCode = TaskTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property TaskDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskDescription
            Get
                Return CType(Getter("TaskDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("TaskDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stored independently of ProjectedCompletionDate; this class derives neither value from
        ''' the other.
        ''' </summary>
        Public Overridable Property DurationInDays() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.DurationInDays
            Get
                Return CType(Getter("DurationInDays"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("DurationInDays", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing from Getter reads as Date.MinValue, which is midnight on 1 January of year 1,
        ''' not as an empty date.
        ''' </summary>
        Public Overridable Property ProjectedCompletionDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ProjectedCompletionDate
            Get
                Return CType(Getter("ProjectedCompletionDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ProjectedCompletionDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the follow-up task as a name string rather than an object reference, so renaming a
        ''' task's TaskName does not update these values here.
        ''' </summary>
        Public Overridable Property IfSuccessfulNextTaskName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.IfSuccessfulNextTaskName
            Get
                Return CType(Getter("IfSuccessfulNextTaskName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("IfSuccessfulNextTaskName", Value)
            End Set
        End Property

        Public Overridable Property IfNotSuccessfulNextTaskName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.IfNotSuccessfulNextTaskName
            Get
                Return CType(Getter("IfNotSuccessfulNextTaskName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("IfNotSuccessfulNextTaskName", Value)
            End Set
        End Property

        Public Overridable Property TaskStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskStatusCode
            Get
                Return CType(Getter("TaskStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("TaskStatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Follows the same paired pattern as TaskTypeCodeString, but on the "TaskStatusCode" key.
        ''' </summary>
        Public Property TaskStatusCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskStatusCodeString
            Get
                Return CType(Getter("TaskStatusCode", True), String)
            End Get
            Set(ByVal value As String)
                TaskStatusCode = TaskStatusCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property TaskStatusDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskStatusDate
            Get
                Return CType(Getter("TaskStatusDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("TaskStatusDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Typed as ICode despite its Id name, and paired with LetterIdString just like the other
        ''' code fields.
        ''' </summary>
        Public Overridable Property LetterId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.LetterId
            Get
                Return CType(Getter("LetterId"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("LetterId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Resolves the string through the list of the currently assigned LetterId and writes the
        ''' result back through the typed property.
        ''' </summary>
        Public Property LetterIdString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.LetterIdString
            Get
                Return CType(Getter("LetterId", True), String)
            End Get
            Set(ByVal value As String)
                LetterId = LetterId.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Boolean flags read as False when Getter returns Nothing.
        ''' </summary>
        Public Overridable Property EmailSentFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.EmailSentFlag
            Get
                Return CType(Getter("EmailSentFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("EmailSentFlag", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property ConsiderPlanCompletedFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ConsiderPlanCompletedFlag
            Get
                Return CType(Getter("ConsiderPlanCompletedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ConsiderPlanCompletedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have no setter, so this class never writes them; they still appear in
        ''' the bindable list built by PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Read-only here; writes to ConcurrencyId are not made by this class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Comes through Getter under the "Activities" key, unlike TaskActivities, which is held in
        ''' a Friend field.
        ''' </summary>
        Public Overridable ReadOnly Property Activities() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.Activities
            Get
                Return CType(Getter("Activities"), CALNENIX.API.CustomerInfo.ICustomerActivities)
            End Get
        End Property

#End Region
#Region " DataBound "
        Public Overridable Sub MoveSortOrderDown() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.MoveSortOrderDown
            Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub MoveSortOrderUp() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.MoveSortOrderUp
            Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region
        ''' <summary>
        ''' Backed by a Friend field that starts as String.Empty, so a read before assembly code
        ''' sets the field returns an empty string, not Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property SuccessTaskDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.SuccessTaskDescription
            Get
                Return Me._SuccessTaskDescription
            End Get
        End Property
        Friend _SuccessTaskDescription As String = String.Empty
        Public Overridable ReadOnly Property UnSuccessfulTaskDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.UnSuccessfulTaskDescription
            Get
                Return Me._UnSuccessfulTaskDescription
            End Get
        End Property
        Friend _UnSuccessfulTaskDescription As String = String.Empty
        ''' <summary>
        ''' A plain flag kept outside the data store and never read by this class itself, so any
        ''' effect depends on callers that check it.
        ''' </summary>
        Public Overridable Property PreventRecursion() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.PreventRecursion
            Get
                Return _PreventRecursion
            End Get
            Set(ByVal value As Boolean)
                _PreventRecursion = value
            End Set
        End Property
        Friend _PreventRecursion As Boolean
        ''' <summary>
        ''' Read through Getter and cast to the plural plans interface, not to a single plan.
        ''' </summary>
        Public Overridable ReadOnly Property ProspectMovesPlan() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ProspectMovesPlan
            Get
                Return CType(Getter("ProspectMovesPlan"), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
            End Get
        End Property
        ''' <summary>
        ''' The backing field has no initializer, so this returns Nothing until code in the same
        ''' assembly assigns it.
        ''' </summary>
        Public Overridable ReadOnly Property ProspectPerTask() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ProspectPerTask
            Get
                Return _ProspectPerTask
            End Get
        End Property
        Friend _ProspectPerTask As CALNENIX.API.CustomerInfo.ICustomer

        Public Overridable ReadOnly Property ProspectLastFirstName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.ProspectLastFirstName
            Get
                Return _ProspectLastFirstName
            End Get
        End Property
        Friend _ProspectLastFirstName As String = String.Empty

        ''' <summary>
        ''' Kept as a plain String, not as an ICode, and empty until assigned.
        ''' </summary>
        Public Overridable ReadOnly Property PlanTypeCode() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.PlanTypeCode
            Get
                Return _PlanTypeCode
            End Get
        End Property
        Friend _PlanTypeCode As String = String.Empty

        ''' <summary>
        ''' Nothing until set, and separate from the Getter-backed Activities collection.
        ''' </summary>
        Public Overridable ReadOnly Property TaskActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask.TaskActivities
            Get
                Return _TaskActivities
            End Get
        End Property
        Friend _TaskActivities As CALNENIX.API.CustomerInfo.ICustomerActivities
        ''' <summary>
        ''' Shadows the base function by name, so callers get this list only when they call it
        ''' through this type. It takes the properties marked Bindable(True) from the API type
        ''' registered for the task interface and orders them by the twenty names below.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim aPropertyDescriptors As PropertyDescriptorCollection

            ' The VB bound 19 gives twenty slots, indices 0 to 19; adding a name means raising the
            ' bound and assigning the next index.
            Dim aPropertyNames(19) As String
            Dim aAttributes(0) As Attribute
            aPropertyNames(0) = "FundRaisingProspectMovesPlanId"
            aPropertyNames(1) = "TaskName"
            aPropertyNames(2) = "TaskSortOrder"
            aPropertyNames(3) = "TaskTypeCode"
            aPropertyNames(4) = "TaskDescription"
            aPropertyNames(5) = "DurationInDays"
            aPropertyNames(6) = "ProjectedCompletionDate"
            aPropertyNames(7) = "IfSuccessfulNextTaskName"
            aPropertyNames(8) = "IfNotSuccessfulNextTaskName"
            aPropertyNames(9) = "TaskStatusCode"
            aPropertyNames(10) = "TaskStatusDate"
            aPropertyNames(11) = "LetterId"
            aPropertyNames(12) = "EmailSentFlag"
            aPropertyNames(13) = "ProductId"
            aPropertyNames(14) = "ConsiderPlanCompletedFlag"
            aPropertyNames(15) = "AddedOn"
            aPropertyNames(16) = "AddedBy"
            aPropertyNames(17) = "ChangedOn"
            aPropertyNames(18) = "ChangedBy"
            aPropertyNames(19) = "ConcurrencyId"
            ' The single attribute acts as a filter, so only properties carrying Bindable(True)
            ' are returned.
            aAttributes(0) = New BindableAttribute(True)

            ' Maps the interface to its registered API type first, then asks the shared type cache
            ' for that type's properties that match the attribute filter.
            aPropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask)), aAttributes)


            ' PropertyDescriptorCollection.Sort with a name array puts the named properties first,
            ' in array order, and sorts any remaining ones alphabetically after them.
            Return aPropertyDescriptors.Sort(aPropertyNames)
        End Function
    End Class

End Namespace
