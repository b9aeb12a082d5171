' Represents one assignment of a sales rep to a sales territory, with its role, its date range and
' its commission terms, as a business object. Every property reads and writes through the base
' class's Getter and Setter, keyed by a field-name string, so the values live behind
' BusinessObject rather than in fields here. The constructors only forward a container, a row, a
' schema or serialization state to the base. Each of the two code-typed properties has a string
' companion that resolves text through the current code object's List. PropertyDescriptors gives
' data binding a fixed, ordered set of bindable properties.
Imports CALNENIX.API.Core
Imports System.Data
Imports System.ComponentModel

Imports Microsoft.VisualBasic
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.CustomerInfo

Namespace SalesForceAutomationInfo

    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances be
    ''' serialized; Description supplies the display name shown for the type.
    ''' </summary>
    <Serializable()>
    <Description("Sales Force Automation Sales Territory Sales Rep")>
    Public Class SalesForceAutomationSalesTerritorySalesRep : Inherits BusinessObject
        Implements ISalesForceAutomationSalesTerritorySalesRep

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object joins the collection without an existing
        ''' DataRow behind it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow that belongs to the given collection.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
        ''' signature; both are handed to the base, which restores the state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Names the plural collection type that holds these objects, so the base knows
                ' which container type goes with this class.
                Return GetType(SalesForceAutomationSalesTerritorySalesReps)
            End Get
        End Property

#Region " Sales Force Automation Sales Territory Sales Rep (SalesForceAutomationSalesTerritorySalesRep) Properites "

        Public Overridable Property SalesTerritorySalesRepId() As Int64 Implements ISalesForceAutomationSalesTerritorySalesRep.SalesTerritorySalesRepId
            Get
                ' If Getter returns Nothing, CType to Int64 yields 0, so a missing key reads as 0
                ' and not as an error.
                Return CType(Getter("SalesTerritorySalesRepId"), Int64)
            End Get
            Set(value As Int64)
                ' The key string must match the one used in Getter and in PropertyDescriptors, or
                ' reads and writes land on different fields.
                Setter("SalesTerritorySalesRepId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements ISalesForceAutomationSalesTerritorySalesRep.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements ISalesForceAutomationSalesTerritorySalesRep.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property SalesTerritory() As String Implements ISalesForceAutomationSalesTerritorySalesRep.SalesTerritory
            Get
                Return CType(Getter("SalesTerritory"), String)
            End Get
            Set(value As String)
                Setter("SalesTerritory", Value)
            End Set
        End Property

        Public Overridable Property SalesRepId() As Int64 Implements ISalesForceAutomationSalesTerritorySalesRep.SalesRepId
            Get
                Return CType(Getter("SalesRepId"), Int64)
            End Get
            Set(value As Int64)
                Setter("SalesRepId", Value)
            End Set
        End Property

        Public Overridable Property Subsystem() As String Implements ISalesForceAutomationSalesTerritorySalesRep.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
            Set(value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

        Public Overridable Property SalesRepRoleCode() As ICode Implements ISalesForceAutomationSalesTerritorySalesRep.SalesRepRoleCode
            Get
                ' Holds the code object itself; SalesRepRoleCodeString below exposes the same
                ' field as text.
                Return CType(Getter("SalesRepRoleCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("SalesRepRoleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Not part of the interface; it gives text access to the same SalesRepRoleCode field.
        ''' </summary>
        Public Property SalesRepRoleCodeString() As String
            Get
                ' The second argument True asks Getter for the field in string form rather than as
                ' the ICode object.
                Return CType(Getter("SalesRepRoleCode", True), String)
            End Get
            Set(value As String)
                ' Reads the current SalesRepRoleCode, looks the text up in that code's List,
                ' converts the entry to a code object and assigns it through the ICode property.
                ' The text must exist in the list, and a code object must already be present to
                ' reach the list.
                SalesRepRoleCode = SalesRepRoleCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property BeginDate() As Date Implements ISalesForceAutomationSalesTerritorySalesRep.BeginDate
            Get
                ' CType of Nothing to Date gives Date.MinValue, so an unset date reads as that
                ' minimum value.
                Return CType(Getter("BeginDate"), Date)
            End Get
            Set(value As Date)
                Setter("BeginDate", Value)
            End Set
        End Property

        Public Overridable Property EndDate() As Date Implements ISalesForceAutomationSalesTerritorySalesRep.EndDate
            Get
                ' Same conversion as BeginDate; the code does not check that EndDate falls after
                ' BeginDate.
                Return CType(Getter("EndDate"), Date)
            End Get
            Set(value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        Public Overridable Property EarnsCommissionFlag() As Boolean Implements ISalesForceAutomationSalesTerritorySalesRep.EarnsCommissionFlag
            Get
                ' An unset flag reads as False, because CType of Nothing to Boolean gives the
                ' default.
                Return CType(Getter("EarnsCommissionFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("EarnsCommissionFlag", Value)
            End Set
        End Property

        Public Overridable Property CommissionPercent() As Decimal Implements ISalesForceAutomationSalesTerritorySalesRep.CommissionPercent
            Get
                ' An unset percent reads as 0; no range is enforced here.
                Return CType(Getter("CommissionPercent"), Decimal)
            End Get
            Set(value As Decimal)
                Setter("CommissionPercent", Value)
            End Set
        End Property

        Public Overridable Property CommissionSplitPercent() As Decimal Implements ISalesForceAutomationSalesTerritorySalesRep.CommissionSplitPercent
            Get
                ' Stored independently of CommissionPercent; nothing here ties the two values
                ' together.
                Return CType(Getter("CommissionSplitPercent"), Decimal)
            End Get
            Set(value As Decimal)
                Setter("CommissionSplitPercent", Value)
            End Set
        End Property

        Public Overridable Property CommissionSplitCalcCode() As ICode Implements ISalesForceAutomationSalesTerritorySalesRep.CommissionSplitCalcCode
            Get
                Return CType(Getter("CommissionSplitCalcCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("CommissionSplitCalcCode", Value)
            End Set
        End Property

        Public Property CommissionSplitCalcCodeString() As String
            Get
                ' Same string-form read as SalesRepRoleCodeString, applied to the
                ' split-calculation code.
                Return CType(Getter("CommissionSplitCalcCode", True), String)
            End Get
            Set(value As String)
                ' Resolves the text through the current CommissionSplitCalcCode's own List, so an
                ' existing code object is needed before this setter can run.
                CommissionSplitCalcCode = CommissionSplitCalcCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Comments() As String Implements ISalesForceAutomationSalesTerritorySalesRep.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have no setter, so callers can only read them; their values come from
        ''' whatever fills the backing store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ISalesForceAutomationSalesTerritorySalesRep.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements ISalesForceAutomationSalesTerritorySalesRep.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements ISalesForceAutomationSalesTerritorySalesRep.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements ISalesForceAutomationSalesTerritorySalesRep.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get

        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements ISalesForceAutomationSalesTerritorySalesRep.ConcurrencyId
            Get
                ' Read-only version counter; it is included in PropertyDescriptors like the other
                ' stored fields.
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get

        End Property

        Public Overridable Property ActiveFlag() As Boolean Implements ISalesForceAutomationSalesTerritorySalesRep.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property SalesForceAutomationSalesRepSubsystemId() As Int64 Implements ISalesForceAutomationSalesTerritorySalesRep.SalesForceAutomationSalesRepSubsystemId
            Get
                ' Holds the numeric link to the sales rep subsystem; the object itself is exposed
                ' separately by SalesRepSubsystem.
                Return CType(Getter("SalesForceAutomationSalesRepSubsystemId"), Int64)
            End Get
            Set(value As Int64)
                Setter("SalesForceAutomationSalesRepSubsystemId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property SalesRepSubsystem() As ISalesForceAutomationSalesRepSubsystem Implements ISalesForceAutomationSalesTerritorySalesRep.SalesRepSubsystem
            Get
                ' A related object fetched by Getter under its own name. It is not in the
                ' PropertyDescriptors order list, so its position comes from the sort's fallback.
                Return CType(Getter("SalesRepSubsystem"), ISalesForceAutomationSalesRepSubsystem)
            End Get

        End Property

        Public Overridable Property MasterCustomerId() As String Implements ISalesForceAutomationSalesTerritorySalesRep.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements ISalesForceAutomationSalesTerritorySalesRep.SubCustomerId
            Get
                ' SubCustomerId is an Integer rather than Int64; an unset value reads as 0.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property SalesRepInfo() As ISalesForceAutomationSalesRep Implements ISalesForceAutomationSalesTerritorySalesRep.SalesRepInfo
            Get
                ' Read-only related sales rep object, retrieved through Getter by name like the
                ' stored fields.
                Return CType(Getter("SalesRepInfo"), ISalesForceAutomationSalesRep)
            End Get

        End Property

        Public Overridable ReadOnly Property SalesRepCustomerInfo() As ICustomer Implements ISalesForceAutomationSalesTerritorySalesRep.SalesRepCustomerInfo
            Get
                ' Read-only customer record for the sales rep, typed by the CustomerInfo
                ' interface.
                Return CType(Getter("SalesRepCustomerInfo"), ICustomer)
            End Get

        End Property

        ''' <summary>
        ''' Shadows hides any base member named Goals, while Overridable still lets subclasses
        ''' replace this version.
        ''' </summary>
        Public Overridable Shadows ReadOnly Property Goals() As ISalesForceAutomationSalesTerritorySalesRepGoals Implements ISalesForceAutomationSalesTerritorySalesRep.Goals
            Get
                ' Returns the goals collection for this assignment, which is left out of the
                ' ordered list in PropertyDescriptors.
                Return CType(Getter("Goals"), ISalesForceAutomationSalesTerritorySalesRepGoals)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Shared Shadows hides the base class's shared PropertyDescriptors, so callers that name
        ''' this type get this ordering.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Column As Int32 = 0
            ' The upper bound 22 gives 23 slots, one for each assignment below. A property added
            ' to the list also needs this bound raised, or the extra assignment runs past the
            ' array.
            Dim PropertyNames(22) As String
            Dim Attributes(0) As Attribute

            ' Only properties marked Bindable(True) are returned by the type cache query at the
            ' end.
            Attributes(0) = New BindableAttribute(True)

            ' Column advances after each name, giving positions 0 through 22; this sequence sets
            ' the order in which bound columns appear.
            PropertyNames(Column) = "SalesTerritorySalesRepId" : Column += 1
            PropertyNames(Column) = "OrganizationId" : Column += 1
            PropertyNames(Column) = "OrganizationUnitId" : Column += 1
            PropertyNames(Column) = "SalesTerritory" : Column += 1
            PropertyNames(Column) = "SalesRepId" : Column += 1
            PropertyNames(Column) = "Subsystem" : Column += 1
            PropertyNames(Column) = "SalesRepRoleCode" : Column += 1
            PropertyNames(Column) = "BeginDate" : Column += 1
            PropertyNames(Column) = "EndDate" : Column += 1
            PropertyNames(Column) = "EarnsCommissionFlag" : Column += 1
            PropertyNames(Column) = "CommissionPercent" : Column += 1
            PropertyNames(Column) = "CommissionSplitPercent" : Column += 1
            PropertyNames(Column) = "CommissionSplitCalcCode" : Column += 1
            PropertyNames(Column) = "Comments" : Column += 1
            PropertyNames(Column) = "AddedBy" : Column += 1
            PropertyNames(Column) = "AddedOn" : Column += 1
            PropertyNames(Column) = "ChangedBy" : Column += 1
            PropertyNames(Column) = "ChangedOn" : Column += 1
            PropertyNames(Column) = "ConcurrencyId" : Column += 1
            ' ActiveFlag follows the audit fields, so it binds after ConcurrencyId and not with
            ' the other editable fields.
            PropertyNames(Column) = "ActiveFlag" : Column += 1
            PropertyNames(Column) = "SalesForceAutomationSalesRepSubsystemId" : Column += 1
            PropertyNames(Column) = "MasterCustomerId" : Column += 1
            PropertyNames(Column) = "SubCustomerId" : Column += 1
            ' Resolves the API type for the interface, collects its bindable properties and sorts
            ' them by PropertyNames. In .NET, PropertyDescriptorCollection.Sort puts the listed
            ' names first in this order and then sorts the remaining properties, such as Goals and
            ' SalesRepInfo, alphabetically.
            Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritorySalesRep)), Attributes).Sort(PropertyNames)
        End Function
    End Class

End Namespace
