' Models one goal record: a goal amount for a goal period code between a begin date and an end
' date, tied to a sales rep id and a subsystem. Each property reads and writes through the base
' class's Getter and Setter, keyed by the field name, and casts the returned object to the
' property's type. The audit and concurrency values have no setters, so callers can only read
' them. The shared PropertyDescriptors function gives data binding the bindable properties in a
' fixed field order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.SalesForceAutomationInfo
#If TARGET_DB <> "INFORMIX" Then
Imports System.Data.SqlClient
#End If
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, which deserialization
    ''' calls to rebuild the object through the base class.
    ''' </summary>
    <Global.System.Serializable(), _
     Global.System.ComponentModel.Description("Sales Force Automation Sales Rep Goal")> _
    Public Class SalesForceAutomationSalesRepGoal
        Inherits BusinessObject
        Implements Global.CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal
    
        Public Sub New()
            MyBase.New()
        End Sub
    
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Casting Nothing to DataRow gives the argument a type, so the call binds to the base
            ' constructor that takes a container and a row, with no row attached yet.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub
    
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
    
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
    
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds these objects, so the base class can tie
                ' this item to its owning collection.
                Return GetType(SalesForceAutomationSalesRepGoals)
            End Get
        End Property
    
        Public Overridable Property SalesForceAutomationSalesRepGoalId() As Long Implements ISalesForceAutomationSalesRepGoal.SalesForceAutomationSalesRepGoalId
            Get
                ' If Getter returns Nothing, CType to Long yields 0, so an unset id reads as 0
                ' rather than throwing.
                Return CType(Me.Getter("SalesForceAutomationSalesRepGoalId"),Long)
            End Get
            Set (ByVal Value As Long)
                Me.Setter("SalesForceAutomationSalesRepGoalId", Value)
            End Set
        End Property
    
        Public Overridable Property SalesForceAutomationSalesRepId() As Long Implements ISalesForceAutomationSalesRepGoal.SalesForceAutomationSalesRepId
            Get
                Return CType(Me.Getter("SalesForceAutomationSalesRepId"),Long)
            End Get
            Set (ByVal Value As Long)
                Me.Setter("SalesForceAutomationSalesRepId", Value)
            End Set
        End Property
    
        Public Overridable Property Subsystem() As String Implements ISalesForceAutomationSalesRepGoal.Subsystem
            Get
                Return CType(Me.Getter("Subsystem"),String)
            End Get
            Set (ByVal Value As String)
                Me.Setter("Subsystem", Value)
            End Set
        End Property
    
        Public Overridable Property GoalPeriodCode() As ICode Implements ISalesForceAutomationSalesRepGoal.GoalPeriodCode
            Get
                Return CType(Me.Getter("GoalPeriodCode"),ICode)
            End Get
            Set (ByVal Value As ICode)
                Me.Setter("GoalPeriodCode", Value)
            End Set
        End Property
    
        Public Property GoalPeriodCodeString() As String
            Get
                ' Reads the same GoalPeriodCode field as the typed property, but passes True to
                ' Getter and casts the result to String instead of ICode.
                Return CType(Me.Getter("GoalPeriodCode", True),String)
            End Get
            Set (ByVal Value As String)
                ' The lookup goes through the current GoalPeriodCode's List, so a code object must
                ' already be set. If GoalPeriodCode is Nothing, this line throws
                ' NullReferenceException.
                Me.GoalPeriodCode = Me.GoalPeriodCode.List(Value).ToCodeObject 
            End Set
        End Property
    
        Public Overridable Property BeginDate() As Date Implements ISalesForceAutomationSalesRepGoal.BeginDate
            Get
                ' An unset date comes back as Date's default value, 1/1/0001, rather than Nothing.
                Return CType(Me.Getter("BeginDate"),Date)
            End Get
            Set (ByVal Value As Date)
                Me.Setter("BeginDate", Value)
            End Set
        End Property
    
        Public Overridable Property EndDate() As Date Implements ISalesForceAutomationSalesRepGoal.EndDate
            Get
                Return CType(Me.Getter("EndDate"),Date)
            End Get
            Set (ByVal Value As Date)
                Me.Setter("EndDate", Value)
            End Set
        End Property
    
        Public Overridable Property GoalAmount() As Decimal Implements ISalesForceAutomationSalesRepGoal.GoalAmount
            Get
                Return CType(Me.Getter("GoalAmount"),Decimal)
            End Get
            Set (ByVal Value As Decimal)
                Me.Setter("GoalAmount", Value)
            End Set
        End Property
    
        Public Overridable Property Comments() As String Implements ISalesForceAutomationSalesRepGoal.Comments
            Get
                Return CType(Me.Getter("Comments"),String)
            End Get
            Set (ByVal Value As String)
                Me.Setter("Comments", Value)
            End Set
        End Property
    
        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so code outside
        ''' the base class cannot change them through this type.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ISalesForceAutomationSalesRepGoal.AddedBy
            Get
                Return CType(Me.Getter("AddedBy"),String)
            End Get
        End Property
    
        Public Overridable ReadOnly Property AddedOn() As Date Implements ISalesForceAutomationSalesRepGoal.AddedOn
            Get
                Return CType(Me.Getter("AddedOn"),Date)
            End Get
        End Property
    
        Public Overridable ReadOnly Property ChangedBy() As String Implements ISalesForceAutomationSalesRepGoal.ChangedBy
            Get
                Return CType(Me.Getter("ChangedBy"),String)
            End Get
        End Property
    
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ISalesForceAutomationSalesRepGoal.ChangedOn
            Get
                Return CType(Me.Getter("ChangedOn"),Date)
            End Get
        End Property
    
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISalesForceAutomationSalesRepGoal.ConcurrencyId
            Get
                Return CType(Me.Getter("ConcurrencyId"),Long)
            End Get
        End Property
    
        ''' <summary>
        ''' SalesRep is read through Getter like a field, but it is left out of the propertyNames
        ''' list below, so it gets no fixed position in the sorted descriptors.
        ''' </summary>
        Public Overridable ReadOnly Property SalesRep() As Global.CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep Implements ISalesForceAutomationSalesRepGoal.SalesRep
            Get
                Return CType(Me.Getter("SalesRep"),Global.CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
            End Get
        End Property
    
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    
            ' This array sets the column order for binding. The thirteen names follow the field
            ' order of the properties above.
            Dim propertyNames As String() = New String() {"SalesForceAutomationSalesRepGoalId", "SalesForceAutomationSalesRepId", "Subsystem", "GoalPeriodCode", "BeginDate", "EndDate", "GoalAmount", _
                     "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' Only properties marked Bindable(true) are returned, so nonbindable members are left
            ' out of the collection.
            Dim attributes As Attribute() = {New System.ComponentModel.BindableAttribute(true)}
            ' Maps the interface to its registered API type and gets that type's filtered
            ' properties from the shared type cache.
            Dim collection As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepGoal)), attributes)
            ' Sort puts the named descriptors first, in array order. Any other returned
            ' descriptor, such as GoalPeriodCodeString, follows in the collection's default order,
            ' usually alphabetical.
            Return collection.Sort(propertyNames)
        End Function
    
    End Class 
End Namespace
