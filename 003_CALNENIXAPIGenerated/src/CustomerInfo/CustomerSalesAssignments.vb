' Holds a bindable, serializable list of customer sales assignment records and describes, in a
' schema, how each record maps to the CUS_SALES_ASSIGNMENT table. Construction is passed to
' BusinessObjectCollection. InitializeClass then fixes the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema builds one Schema that
' covers the table columns, a code lookup, a related territory mapping and two flags with no
' column. It reads the list interface that InitializeClass set, so that step has to run first.
' Typed members such as Item, Add, AddNew, CreateNew, Remove and Fill wrap the untyped base
' collection and cast its objects to ICustomerSalesAssignment.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports System.Collections.Generic

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' <summary>
    ''' The attributes mark the list as serializable and as a list that data binding and designers
    ''' may bind to, with a short description for tools that display it.
    ''' </summary>
    <Serializable(), _
    ListBindable(True), _
    Bindable(True), _
    Description("A collection of Customer Sales Assignment objects")> _
  Public Class CustomerSalesAssignments

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerSalesAssignments


#Region " Constructors "
        ''' <summary>
        ''' Parameterless constructor that leaves all setup to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes an organization and organization unit pair to the base. The schema below declares
        ''' OrganizationId and OrganizationUnitId as required string ids of at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the list is a named child of another business object. If the base stores this
        ''' Name, InitializeClass keeps it, because it assigns the default only when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor in the ISerializable pattern. It hands the saved state to
        ''' the base class unchanged.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub
#End Region


#Region " Initialize Class "
        ''' <summary>
        ''' Sets the name, namespace and type information that the schema and the typed members rely
        ''' on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is used only when none was supplied. An empty Name becomes
            ' CustomerSalesAssignments, while a name already set stays as it is.
            If Me.Name.Length = 0 Then Me.Name = "CustomerSalesAssignments"
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo

            ' The list and item interfaces are fixed here, and the concrete types are looked up
            ' from them at run time instead of being referenced directly. InitializeSchema uses
            ' _ListInterface.FullName as the schema name, so these fields must be set before it
            ' runs.
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSalesAssignments)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region


#Region " Implement ICustomerSalesAssignments "
        ''' <summary>
        ''' Typed indexer over the base list. An index outside 0 to Count - 1 gives Nothing instead
        ''' of an exception. With three items, indexes 0, 1 and 2 return records, while -1 or 3
        ''' return Nothing, so callers must check the result.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment
            Get
                ' And evaluates both comparisons, which does no harm here because neither has side
                ' effects. DirectCast throws InvalidCastException if a stored item does not
                ' implement ICustomerSalesAssignment.
                If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Loads records matching one assignment id. The Long id is sent as a string criterion on
        ''' the CustomerSalesAssignmentId property, so 1042 becomes the text "1042".
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerSalesAssignmentId As Long)
            ' The filter is reset before the id is added, so the Fill that follows runs with this
            ' single criterion and not one combined with criteria from an earlier call.
            Me.Filter.Reset()
            Me.Filter.Add("CustomerSalesAssignmentId", CStr(CustomerSalesAssignmentId))
            ' The parameterless base Fill does the loading with the filter just built.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base add, which is the new item's index as long as the base
        ''' appends at the end. For a list that held two items, the result is 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew. The cast throws InvalidCastException if the base
        ''' returns an object that does not implement ICustomerSalesAssignment.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment
            Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)
        End Function

        ''' <summary>
        ''' Creates a record through BaseCreateNew and returns it typed as the item interface.
        ''' Unlike AddNew, it sets IsNewObjectFlag itself.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment Implements CALNENIX.API.CustomerInfo.ICustomerSalesAssignments.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' Setting the flag before the object is returned means callers always receive it
            ' already marked as new.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)
        End Function

        ''' <summary>
        ''' Typed overload so callers can remove by interface reference. What happens for an item
        ''' not in the list is decided by the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSalesAssignment)
            MyBase.Remove(Item)
        End Sub
#End Region


#Region " Schema "
        ''' <summary>
        ''' Builds the one schema for this list: the table name and type, one property descriptor
        ''' for each column, a code property, a list relationship and two flags with no column, then
        ''' registers it with Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New CALNENIX.API.Core.Schema

            ' The schema is named after the list interface's full name. If InitializeClass has not
            ' set _ListInterface, this line throws a NullReferenceException.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Customer Sales Assignment"

            Schema.TableName = "CUS_SALES_ASSIGNMENT"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: KeyPosition 1, auto-numbered, required and read-only on update, so
            ' callers cannot change it on an update. Its range allows up to twelve digits on
            ' either side of zero.
            Dim oValInfo As LongValuePropertyInfo
            oValInfo = New LongValuePropertyInfo
            With oValInfo
                .Name = "CustomerSalesAssignmentId"
                .ColumnName = "CUS_SALES_ASSIGNMENT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer Sales Assignment Id"
                .Description = "This value property displays the Customer Sales Assignment ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = -999999999999
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValInfo)

            ' OrganizationId and OrganizationUnitId are required, at most 8 characters, with
            ' capitalization left as entered. Both are also join fields in the
            ' SalesTerritoryMappingInfo relationship further down.
            Dim oStringValInfo As StringValuePropertyInfo
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "ORG"
            End With
            Schema.Add(oStringValInfo)

            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "ORG"
            End With
            Schema.Add(oStringValInfo)

            ' The maximum length comes from the runtime CustomerIDLength parameter, read each time
            ' the schema is built. CInt throws OverflowException if that value does not fit an
            ' Integer.
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "This value property displays the Master Customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.None
                ' The id is declared as padded on the left with '0' and no prefix. By these
                ' settings, with a length of 8, the value 123 would be held as 00000123.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(oStringValInfo)

            ' Required sub customer number, limited to -999 through 999, so at most three digits
            ' with a sign.
            Dim oIntValInfo As IntegerValuePropertyInfo
            oIntValInfo = New IntegerValuePropertyInfo
            With oIntValInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the Sub Customer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = +999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(oIntValInfo)

            ' Optional subsystem code of at most 4 characters. Unlike the id fields above, it is
            ' not marked required.
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the Subsystem."
                .IsValueType = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(oStringValInfo)

            ' Optional link ids such as this one accept 0 through 999999999999. Negative values
            ' fall outside their declared range, unlike the primary key and ConcurrencyId, which
            ' allow them.
            oValInfo = New LongValuePropertyInfo
            With oValInfo
                .Name = "SalesForceAutomationSalesRepSubsystemID"
                .ColumnName = "SFA_SALES_REP_SUBSYSTEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sales Force Automation Sales Rep Subsystem Id"
                .Description = "This value property displays the Sales Force Automation Sales Rep Subsystem Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValInfo)

            ' ActiveFlag sets no DefaultValue, unlike the three map-to flags and the two flags
            ' with no column further down, which all default to False.
            Dim oBoolValInfo As BooleanValuePropertyInfo
            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active Flag"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "YES_NO"
            End With
            Schema.Add(oBoolValInfo)

            ' BeginDate is required, while EndDate below is not, so a record can carry a begin
            ' date without an end date.
            Dim oDateValInfo As DateValuePropertyInfo
            oDateValInfo = New DateValuePropertyInfo
            With oDateValInfo
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date for the customer's sales assignment."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(oDateValInfo)

            oDateValInfo = New DateValuePropertyInfo
            With oDateValInfo
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date for the customer's sales assignment."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(oDateValInfo)

            ' Optional free text of up to 2000 characters. No capitalization rule is set for it.
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(oStringValInfo)

            ' This id is the local side of the first pair in the SalesTerritoryMappingInfo
            ' relationship, where it is matched to the target's SalesTerritoryMappingId.
            oValInfo = New LongValuePropertyInfo
            With oValInfo
                .Name = "SalesForceAutomationSalesTerritoryMappingId"
                .ColumnName = "SFA_SALES_TERRITORY_MAPPING_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sales Force Automation Sales Territory Mapping Id"
                .Description = "This value property displays the Sales Force Automation Sales Territory Mapping ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValInfo)

            ' Audit fields: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are
            ' optional. The user id fields hold at most 20 characters.
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"
            End With
            Schema.Add(oStringValInfo)

            oDateValInfo = New DateValuePropertyInfo
            With oDateValInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(oDateValInfo)

            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "USER_ID"
            End With
            Schema.Add(oStringValInfo)

            oDateValInfo = New DateValuePropertyInfo
            With oDateValInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "datetime"
            End With
            Schema.Add(oDateValInfo)

            ' Required concurrency value with the same twelve-digit signed range as the primary
            ' key.
            oValInfo = New LongValuePropertyInfo
            With oValInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(oValInfo)

            ' Optional territory code of at most 24 characters. Unlike most strings here, it sets
            ' no Capitalization rule.
            oStringValInfo = New StringValuePropertyInfo
            With oStringValInfo
                .Name = "SalesTerritory"
                .ColumnName = "SALES_TERRITORY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sales Territory"
                .Description = "This code property displays the Sales Territory."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(oStringValInfo)

            oValInfo = New LongValuePropertyInfo
            With oValInfo
                .Name = "SalesForceAutomationSalesTerritorySalesRepID"
                .ColumnName = "SFA_SALES_TERRITORY_SALES_REP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sales Force Automation SalesTerritory Sales Rep Id"
                .Description = "This value property displays the Sales Force Automation SalesTerritory Sales Rep ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = +999999999999
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(oValInfo)

            ' Each of the three map-to flags defaults to False when no value is given.
            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "MapToAddressFlag"
                .ColumnName = "MAP_TO_ADDRESS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Map To Address"
                .Description = "This value property defines whether the sales assignment is based upon the customer's address."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "YES_NO"
            End With
            Schema.Add(oBoolValInfo)

            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "MapToCustomerClassFlag"
                .ColumnName = "MAP_TO_CUSTOMER_CLASS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Map To Customer Class"
                .Description = "This value property defines whether the sales assignment is mapped to the customer's customer class."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "YES_NO"
            End With
            Schema.Add(oBoolValInfo)

            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "MapToCustomerDemographicFlag"
                .ColumnName = "MAP_TO_CUSTOMER_DEMOGRAPHIC_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Map To Customer Demographic"
                .Description = "This value property defines whether the sales assignement is based upon the customer's demographic type."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Protected
                .TypeRef = "YES_NO"
            End With
            Schema.Add(oBoolValInfo)

            ' Required code property typed as AppCode. Its Type parameter names
            ' SALES_ASSIGNMENT_TYPE as the code type to use.
            Dim oCodeInfo As CodePropertyInfo
            oCodeInfo = New CodePropertyInfo
            With oCodeInfo
                .Name = "SalesAssignmentTypeCode"
                .ColumnName = "SALES_ASSIGNMENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Sales Assignment Type Code"
                .Description = "This code property displays the Sales Assignment Type code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.Protected
                .Parameters.Add(New CodeParameter("Type", "SALES_ASSIGNMENT_TYPE", _
                                    False))
            End With
            Schema.Add(oCodeInfo)

            ' Dependent relationship to at most one territory mapping, since MinOccurs is 0 and
            ' MaxOccurs is 1. The three pairs link this record's
            ' SalesForceAutomationSalesTerritoryMappingId, OrganizationId and OrganizationUnitId
            ' to the target's SalesTerritoryMappingId, OrganizationId and OrganizationUnitId.
            Dim oListInfo As ListPropertyInfo
            oListInfo = New ListPropertyInfo
            With oListInfo
                .Name = "SalesTerritoryMappingInfo"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMapping)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Sales Territory Mapping Info"
                .Description = "This list property displays information about the sales territory mapping."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMappings)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SalesForceAutomationSalesTerritoryMappingId", _
                                                        "SalesTerritoryMappingId", True))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
                .Relationship.RelationshipType = RelationshipTypeEnum.DependentCollection
                .AccessModifier = AccessModifiers.Protected
            End With
            Schema.Add(oListInfo)

            ' No ColumnName is set for this flag or the next one, so unlike every other value
            ' property here, they are not tied to a table column. Both default to False.
            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "IsAddedFromValidationIssue"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Is Added From Validation Issue"
                .Description = "This transient property identifies added records that could be deleted based on the Users response to the validation issue."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .DefaultValue = False
            End With
            Schema.Add(oBoolValInfo)

            oBoolValInfo = New BooleanValuePropertyInfo
            With oBoolValInfo
                .Name = "IsAutoCreateSalesAssignUpdate"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Is Auto Create Sales Assign Update"
                .Description = "This transient property identifies records whose End Date was updated by the Automatic assignment of sales territory process."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Protected
                .DefaultValue = False
            End With
            Schema.Add(oBoolValInfo)

            ' Registering the schema is the last step, after every property has been added to it.
            Me.Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared Shadows hides the base version, and the result describes the item type, not the
        ''' list. It resolves the concrete item type and looks for a public static
        ''' PropertyDescriptors method on it, including inherited statics through FlattenHierarchy.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSalesAssignment))
            Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the fallback is standard TypeDescriptor
            ' reflection over its properties.
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The method is invoked with no instance and no arguments because it is static. A
                ' return value of any other type makes DirectCast throw InvalidCastException.
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
#End Region


    End Class
End Namespace
