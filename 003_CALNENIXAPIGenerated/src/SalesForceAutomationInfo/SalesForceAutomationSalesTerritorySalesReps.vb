' Holds and loads the records that assign sales reps to sales territories, as a typed list built
' on the shared business-object collection. InitializeClass gives the list its default name and
' namespace, and resolves its list and item types through Global.App. InitializeSchema then
' describes the SFA_SALES_TERRITORY_SALES_REP table: its columns, its code lookups, and its links
' to sales rep, customer and goal records. Fill(Long) narrows the shared Filter to one assignment
' id and then runs the base Fill. Item, Add, AddNew, CreateNew and Remove expose base list
' operations through the territory sales rep item interface. The Shared PropertyDescriptors
' returns property metadata for the item type without needing an instance.
Imports CALNENIX
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.Enumerations

Namespace SalesForceAutomationInfo
''' <summary>A collection of Sales Force Automation Sales Territory Sales Rep objects</summary>
<Serializable(), _
Description("A collection of Sales Force Automation Sales Territory Sales Rep objects"), _
ListBindable(True), Bindable(True)> _
Public Class SalesForceAutomationSalesTerritorySalesReps
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps

    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor and adds no setup of its
    ''' own, so work that every instance needs belongs in InitializeClass or InitializeSchema.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base; the same pair of values
    ''' appears as the OrganizationId and OrganizationUnitId columns and as key pairs in the
    ''' SalesRepInfo and Goals relationships.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Takes a collection name and a parent business object; if the base stores this name in Name,
    ''' it survives, because InitializeClass assigns its default only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        'Standard Deserialization constructor, don't modify
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Perform non-serialzable initialization during new/deserialization
    ''' </summary>
    ''' <remarks>
    ''' called by constructors and ISerializable deserialization constructor
    ''' </remarks>
    Protected Overrides Sub InitializeClass()
        ' Initialize default collection name
        If Me.Name.Length = 0 Then
            ' The default applies only when Name is empty, so any name already set is kept; Name
            ' must not be Nothing at this point, because reading Length on Nothing throws.
            Me.Name = "SalesForceAutomationSalesTerritorySalesReps"
        End If

        ' Initialize CALNENIX Namespace
        Me.CALNENIXNamespace = NamespaceEnum.SalesForceAutomationInfo

        ' Set interface and implementation types
        _ListInterface = GetType(ISalesForceAutomationSalesTerritorySalesReps)
        ' The concrete list class is not fixed here: it comes from Global.App's interface-to-type
        ' lookup, keyed by the list interface just assigned.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        ' _ListInterface has to be assigned before InitializeSchema runs, because the schema takes
        ' its Name from _ListInterface.FullName, which throws on Nothing.
        _ItemInterface = GetType(ISalesForceAutomationSalesTerritorySalesRep)
        ' The item type resolved here comes from the same lookup that PropertyDescriptors uses, so
        ' both see the same implementation class for the item interface.
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Retrieve the desired item from the collection
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing, so callers must test the
            ' result. For example, with 3 items, indexes 0 to 2 return items, while -1 or 3 return
            ' Nothing. The non-short-circuit And evaluates both tests, which has no side effect
            ' here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The stored base item is narrowed to the item interface; CType throws
                ' InvalidCastException if a stored object does not implement that interface.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)
            Else : Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Retrieve Sales Territory Sales Rep
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SalesTerritorySalesRepId As Long)
        ' Reset retrieval parameter set
        Me.Filter.Reset()

        ' Populate search parameter set
        Me.Filter.Add("SalesTerritorySalesRepId", SalesTerritorySalesRepId)

        ' Call base
        Me.Fill()

    End Sub

    ''' <summary>Add the supplied business object to the collection</summary>
    ''' <returns>The collection index of the new object</returns>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep) As Integer
        ' Storage is handled entirely by the base Add; this overload only limits the argument to
        ' the territory sales rep item interface.
        MyBase.Add(Item)
        ' The reported index is Count - 1 after the add, which is the last position; with two
        ' items already present, Count becomes 3 and the call returns 2.
        Return Me.Count - 1

    End Function

    ''' <summary>Add a new business object to the collection</summary>
    ''' <returns>A reference to the new object</returns>
    Public Overloads Function AddNew() As ISalesForceAutomationSalesTerritorySalesRep
        ' The base creates the object; this overload only narrows the returned reference to the
        ' item interface, and the cast throws if the base returns a different type.
        Return CType(MyBase.AddNew(), ISalesForceAutomationSalesTerritorySalesRep)
    End Function

    ''' <summary>Create a new business object and mark it as a new object</summary>
    ''' <returns>A reference to the new object</returns>
    Public Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep
        ' BaseCreateNew builds the object; unlike Add and AddNew, this method itself makes no call
        ' that places the object into the list.
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The new-object flag is set explicitly on whatever BaseCreateNew returned; AddNew in this
        ' class does not set it.
        obj.IsNewObjectFlag = True
        ' Narrowing to the item interface throws InvalidCastException if BaseCreateNew produced an
        ' object that does not implement it.
        Return CType(obj, CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)

    End Function

    ''' <summary>remove the specified business object from the lsit and mark it for deletion</summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRep)
        ' Forwards directly to the base Remove; the parameter type stops callers from passing
        ' objects of other business types through this overload.
        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Initialize the schema table for the business object
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        'Define schema for this collection
        Dim oSchema As CALNENIX.API.Core.ISchema

        ' get base schema and ammend with local property definitions
        oSchema = New Schema
        With oSchema
            ' The schema is named after the list interface's full name, which relies on
            ' InitializeClass having set _ListInterface first.
            .Name = _ListInterface.FullName
            .ItemCaption = "Sales Force Automation Sales Territory Sales Rep"
            ' TableName and the ColumnName of each property below tie the schema to this plain
            ' table object; each block builds a fresh info object and adds it to oSchema in turn.
            .TableName = "SFA_SALES_TERRITORY_SALES_REP"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With

        ' ****Warning**** initialize all new properties marked "OnUpdate" to ReadOnly to preserve existing business logic
        ' *********************

        ' *********************
        With oSchema
            ' This is the only property with a KeyPosition, so it alone forms the key. It is
            ' auto-numbered, required and read-only on update, so an id never changes once
            ' assigned; the range 0 to 999999999999 allows up to twelve digits.
            Dim info As New LongValuePropertyInfo
            With info
                .Name = "SalesTerritorySalesRepId"
                .ColumnName = "SFA_SALES_TERRITORY_SALES_REP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sales Territory Sales Rep Id"
                .Description = "Sales Force Automation Sales Territory Sales Rep Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                ' The organization and unit ids are capped at 8 characters and stored upper-case.
                ' Both names are also used as string keys in the SalesRepInfo and Goals
                ' relationship pairs, so renaming a property here breaks those links.
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "ORG"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                ' SalesTerritory holds up to 24 characters, is required and read-only on update,
                ' and, unlike the organization ids, has no upper-case rule.
                .Name = "SalesTerritory"
                .ColumnName = "SALES_TERRITORY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sales Territory"
                .Description = "Sales Territory"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "PRODUCT_CODE"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New LongValuePropertyInfo
            With info
                ' SalesRepId is a required long in 0 to 999999999999; the SalesRepInfo
                ' relationship maps it to a differently named target property,
                ' SalesForceAutomationSalesRepId.
                .Name = "SalesRepId"
                .ColumnName = "SFA_SALES_REP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sales Rep Id"
                .Description = "Sales Force Automation Sales Rep Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                ' Subsystem is the only read-only-on-update property here without IsRequired; it
                ' holds up to 4 upper-case characters.
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DateValuePropertyInfo
            With info
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                ' BeginDate defaults to the server's date with the time removed. The value is read
                ' once, while this schema is built, so a schema built before midnight still
                ' supplies the earlier day.
                .DefaultValue = Global.App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DateValuePropertyInfo
            With info
                ' EndDate has neither a default nor IsRequired, so an assignment needs no end
                ' date.
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New BooleanValuePropertyInfo
            With info
                .Name = "EarnsCommissionFlag"
                .ColumnName = "EARNS_COMMISSION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Earns Commission"
                .Description = "Earns Commission Flag"
                .IsValueType = True
                ' EarnsCommissionFlag defaults to True, so new assignments earn commission unless
                ' it is set otherwise.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "YES_NO"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DecimalValuePropertyInfo
            With info
                .Name = "CommissionPercent"
                .ColumnName = "COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Commission Percent"
                .Description = "Commission Percent"
                .IsValueType = True
                .IsRequired = True
                ' Both commission percents are required, default to 0 and are bounded 0 to 100;
                ' for example, 12.5 lies inside the range, while 120 exceeds MaxValue.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "PERCENTAGE"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DecimalValuePropertyInfo
            With info
                .Name = "CommissionSplitPercent"
                .ColumnName = "COMMISSION_SPLIT_PCT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Commission Split Percent"
                .Description = "Commission Split Percent"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "PERCENTAGE"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                ' Comments is optional free text limited to 255 characters, with no capitalization
                ' rule.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                ' AddedBy is required and upper-cased to at most 20 characters, while ChangedBy
                ' below has the same limits but is optional.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DateValuePropertyInfo
            With info
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' AddedOn defaults from Date.Today, the local machine's clock, whereas BeginDate
                ' uses Global.App.ServerDateTime, so the two defaults can disagree when the client
                ' and server dates differ.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "USER_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New DateValuePropertyInfo
            With info
                ' ChangedOn has no default and is not required, unlike AddedOn.
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "datetime"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New LongValuePropertyInfo
            With info
                ' ConcurrencyId is the only numeric property that permits negatives: it ranges
                ' from -999999999999 to 999999999999 and defaults to 0.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "CONCURRENCY_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New BooleanValuePropertyInfo
            With info
                ' ActiveFlag sets neither a default nor IsRequired, unlike EarnsCommissionFlag,
                ' which defaults to True.
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Active"
                .Description = "Active Flag"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "YES_NO"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New LongValuePropertyInfo
            With info
                ' This optional long id is the single join value for the SalesRepSubsystem
                ' relationship, which matches it against the same-named property on the target.
                .Name = "SalesForceAutomationSalesRepSubsystemId"
                .ColumnName = "SFA_SALES_REP_SUBSYSTEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sales Rep Subsystem Id"
                .Description = "Sales Rep Subsystem Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "NUMERIC_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New StringValuePropertyInfo
            With info
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                ' The maximum length is read from the runtime parameters when the schema is built
                ' rather than fixed here. Values are upper-cased and padded on the left with '0'
                ' and no prefix; for example, with a configured length of 8, leading padding turns
                ' 123 into 00000123.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Leading
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New IntegerValuePropertyInfo
            With info
                ' SubCustomerId ranges from 0 to 999 and pairs with MasterCustomerId to identify
                ' one customer in the SalesRepCustomerInfo relationship.
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Shared
                .TypeRef = "SUB_SEQUENCE"
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New CodePropertyInfo
            With info
                ' Code properties are reference values of type AppCode; the Type and Subsystem
                ' parameters select the SALES_REP_ROLE code list in subsystem SFA. The role code
                ' is optional.
                .Name = "SalesRepRoleCode"
                .ColumnName = "SALES_REP_ROLE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceValue
                .Type = GetType(AppCode)
                .Caption = "Role"
                .Description = "Sales Rep Role Code"
                .AccessModifier = AccessModifiers.Shared
                .Parameters.Add(New CodeParameter("Type", "SALES_REP_ROLE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New CodePropertyInfo
            With info
                ' This follows the same lookup pattern with the COMMISSION_SPLIT_CALC code type,
                ' but unlike the role code it is required.
                .Name = "CommissionSplitCalcCode"
                .ColumnName = "COMMISSION_SPLIT_CALC_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.ReferenceValue
                .Type = GetType(AppCode)
                .Caption = "Commission Split Calc Code"
                .Description = "Commission Split Calc Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Shared
                .Parameters.Add(New CodeParameter("Type", "COMMISSION_SPLIT_CALC", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New ListPropertyInfo
            With info
                ' This is an optional single link, with 0 to 1 occurrences, to a sales rep
                ' subsystem record, joined on SalesForceAutomationSalesRepSubsystemId alone with
                ' propagation flags set to All.
                .Name = "SalesRepSubsystem"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem)
                .PropertyType = PropertyTypeEnum.ObjectReferenceList
                .Caption = "Sales Rep Subsystem"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystems)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SalesForceAutomationSalesRepSubsystemId", "SalesForceAutomationSalesRepSubsystemId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = RelationshipTypeEnum.One_to_One
                .AccessModifier = AccessModifiers.Shared
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New ListPropertyInfo
            With info
                ' This one-to-one link to the sales rep record uses three key pairs. The first
                ' maps this row's SalesRepId to the target's SalesForceAutomationSalesRepId, and
                ' the organization and unit pairs confine the match to the same organization and
                ' unit.
                .Name = "SalesRepInfo"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep)
                .PropertyType = PropertyTypeEnum.ObjectReferenceList
                .Caption = "Sales Rep Info"
                .Description = "Sales Rep Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesReps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SalesRepId", "SalesForceAutomationSalesRepId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = RelationshipTypeEnum.One_to_One
                .AccessModifier = AccessModifiers.Shared
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New ListPropertyInfo
            With info
                ' This links to a customer by the MasterCustomerId and SubCustomerId pair; both
                ' columns are optional here, and MinOccurs 0 lets the reference be absent.
                .Name = "SalesRepCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ObjectReferenceList
                .Caption = "Sales Rep Customer Info"
                .Description = "Sales Rep Customer Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = RelationshipTypeEnum.One_to_One
                .AccessModifier = AccessModifiers.Shared
            End With
            .Add(info)
        End With
        ' *********************
        With oSchema
            Dim info As New ListPropertyInfo
            With info
                ' Goals is the only one-to-many relationship in this schema. Unlike the other
                ' references, its Type names the goals collection interface rather than a single
                ' item interface, and its MaxOccurs is 0 rather than 1.
                .Name = "Goals"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoals)
                .PropertyType = PropertyTypeEnum.ObjectReferenceList
                .Caption = "Goals"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesRepGoals)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("SalesTerritory", "SalesTerritory", True, ValuePropogationFlags.All))
                ' This row's key, SalesTerritorySalesRepId, is one of the five join pairs,
                ' together with the organization, unit, territory and sales rep ids; renaming any
                ' of those properties breaks the goal match.
                .Relationship.Add(New RelationshipPair("SalesTerritorySalesRepId", "SalesTerritorySalesRepId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("SalesRepId", "SalesRepId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = RelationshipTypeEnum.One_to_Many
                .AccessModifier = AccessModifiers.Shared
            End With
            .Add(info)
        End With

        'Add schema table to schemas collection
        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Returns a collection of property descriptors based upon the class attributes
    ''' </summary>
    ''' <remarks>
    ''' Access to this schema information is preferred via the GetPropertyInfoList method
    ''' which can be overriden in specific business object as required.
    ''' </remarks>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' This returns descriptors for the item class without needing an instance: a
        ' PropertyDescriptors method on the item type is preferred, and TypeDescriptor is the
        ' fallback.
        Dim oType As Type
        Dim oMethodInfo As MethodInfo

        ' Call declared version for this type, if it exists
        oType = App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritorySalesRep))
        ' The search covers public static methods, including inherited ones, so a
        ' PropertyDescriptors declared on a base of the item class is also found. If Global.App
        ' returned Nothing for the type, this call throws NullReferenceException.
        oMethodInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        ' If no such method exists, the descriptors come from TypeDescriptor for the item type.
        ' Otherwise the found method is invoked with no target and no arguments, so it must be
        ' static and parameterless, and its result is cast to PropertyDescriptorCollection.
        If oMethodInfo Is Nothing Then
            ' Declared version doesn't exist, so call our static type descriptor
            Return TypeDescriptor.GetProperties(oType)
        Else
            ' Execute declared version
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

End Class
End Namespace
