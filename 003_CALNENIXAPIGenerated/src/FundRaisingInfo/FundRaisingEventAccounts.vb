' Defines a serializable, bindable collection of fund-raising event account records and the record
' class it holds, both driven by a schema that maps properties to columns of the FND_EVENT_ACCOUNT
' table. InitializeClass sets the collection's name and namespace and resolves the concrete list
' and item types from their interfaces. InitializeSchema then describes ten data fields and two
' child collections, linking child rows to the parent by the account key and, for budget details,
' the organization keys. Fill(BudgetAccount) narrows the shared Filter to one account before
' handing off to the base Fill. Each record property reads and writes through the base
' Getter/Setter under the same name its schema entry declares, so a property name and its schema
' Name must stay identical.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
    ''' <summary>A collection of Fund Raising Event Account objects</summary>
    <System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Fund Raising Event Account objects"), System.ComponentModel.ListBindable(True)> _
    Public Class FundRaisingEventAccounts
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventAccounts

#Region " Constructors "
        ''' <summary>Create a new instance of the <see cref="FundRaisingEventAccounts">FundRaisingEventAccounts</see> collection</summary>
        Public Sub New()
            ' Adds no setup of its own; all initialization is left to the base constructor.
            MyBase.New()
        End Sub

        ''' <summary>Create a scoped instance of the <see cref="FundRaisingEventAccounts">FundRaisingEventAccounts</see> collection</summary>
        ''' <param name="OrgId">The name of the OrgId</param>
        ''' <param name="OrgUnitId">The name of the OrgUnitId</param>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Passes the organization and organization unit ids to the base so the collection is
            ' scoped to them; this class does nothing further with either value.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>Create a scoped, named instance of the <see cref="FundRaisingEventAccounts">FundRaisingEventAccounts</see> collection</summary>
        ''' <param name="Name">The name of collection</param>
        ''' <param name="ParentObject">The parent object to which this collection will belong</param>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            ' Creates the collection under a caller-given name, attached to a parent business
            ' object; InitializeClass keeps that name instead of the default.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the Serializable attribute calls for; the collection is
        ''' rebuilt entirely by the base from the stored SerializationInfo.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' The order of assignments matters: each interface field is set before the concrete type
        ''' is resolved from it, and InitializeSchema later reads _ListInterface.FullName, so it
        ''' relies on this method having run first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name passed to the named constructor survives;
            ' otherwise the collection is named after its class.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventAccounts"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            Me._ListInterface = GetType(IFundRaisingEventAccounts)
            ' The concrete list type is not fixed in this file; it is whatever
            ' App.GetAPITypeForInterface returns for the interface, and the item type below is
            ' found the same way.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IFundRaisingEventAccount)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
#End Region

#Region " Item Accessor "
        ''' <summary>Provides access to individual items within this collection by index</summary>
        ''' <param name="nIndex">The index of the item to retrieve</param>
        <System.ComponentModel.Bindable(False)> _
        Public Shadows ReadOnly Property Item(nIndex As Integer) As IFundRaisingEventAccount Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items, for
                ' example, 0 to 2 return items while -1 or 3 return Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The cast holds for items whose type was resolved from
                    ' IFundRaisingEventAccount in InitializeClass.
                    Return DirectCast(MyBase.Item(nIndex), IFundRaisingEventAccount)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region " List Specific Methods and Properties "
        ''' <summary>Populates the list.</summary>
        Public Overridable Overloads Sub Fill(BudgetAccount As String)
            ' The Filter is reset first so that criteria left on it by an earlier call do not
            ' combine with this one.
            Me.Filter.Reset()
            ' The key is the schema property Name, not the column BUDGET_ACCOUNT; BudgetAccount is
            ' the field declared with KeyPosition 1.
            Me.Filter.Add("BudgetAccount", BudgetAccount)
            ' The parameterless base Fill does the actual load, using the criteria just placed on
            ' Filter.
            Me.Fill()
        End Sub

        ''' <summary>Add an existing business object to this collection</summary>
        ''' <param name="Item">The object to be added</param>
        Public Overloads Function Add(Item As IFundRaisingEventAccount) As Integer
            ' The returned index is Count - 1 after the add, which is the new item's position when
            ' the base appends at the end; four items before the call gives 4.
            MyBase.Add(Item)
            Return MyBase.Count - 1
        End Function

        ''' <summary>Creates and adds a new business object to this collection</summary>
        Public Overloads Function AddNew() As IFundRaisingEventAccount
            ' Creates the object and adds it to the collection in one call, unlike CreateNew,
            ' which leaves adding to a later step.
            Return MyBase.AddNew()
        End Function

        ''' <summary>Creates a new business object that will be added to this collection</summary>
        ''' <remarks>Creation is a two step process.  After calling this method, the user may set
        ''' property values on the object until the IBusinessObject.IsNewObjectFlag value of the object
        ''' is set to False using the IBusinessObject.InsertRow method</remarks>
        Public Overloads Function CreateNew() As IFundRaisingEventAccount
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set here rather than left to the caller, so every object handed out by
            ' CreateNew starts in the new state.
            o.IsNewObjectFlag = True
            ' The IBusinessObject is returned as the item interface, so this relies on the created
            ' object implementing IFundRaisingEventAccount.
            Return o
        End Function

        ''' <summary>Removes an object from the list</summary>
        ''' <param name="Item">The object to be removed</param>
        Public Overloads Sub Remove(Item As IFundRaisingEventAccount)
            MyBase.Remove(Item)
        End Sub
#End Region

#Region " Schema Driven Processes "
        ''' <summary>
        ''' Builds the single schema for this collection. Each property info's Name is the key used
        ''' by Getter, Setter and Filter, and its ColumnName is the table column it maps to.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim mySchema As ISchema = New Schema
            ' The schema is named after the list interface's full name, which needs _ListInterface
            ' already set by InitializeClass.
            mySchema.Name = Me._ListInterface.FullName
            mySchema.ItemCaption = "Fund Raising Event Account"
            mySchema.TableName = "FND_EVENT_ACCOUNT"
            mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim budgetAccount As StringValuePropertyInfo = New StringValuePropertyInfo
            With budgetAccount
                .Name = "BudgetAccount"
                .ColumnName = "BUDGET_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Budget Account"
                .Description = "Budget Account"
                .IsValueType = True
                .IsRequired = True
                ' BudgetAccount is the first key part and the only one declared in this schema;
                ' both child relationships below join on it.
                .KeyPosition = 1
                .MaxLength = 32
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ACCOUNT_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            mySchema.Add(budgetAccount)

            Dim accountName As StringValuePropertyInfo = New StringValuePropertyInfo
            With accountName
                .Name = "AccountName"
                .ColumnName = "ACCOUNT_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Account Name"
                .Description = "Account Name"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            mySchema.Add(accountName)

            Dim accountDescription As StringValuePropertyInfo = New StringValuePropertyInfo
            With accountDescription
                .Name = "AccountDescription"
                .ColumnName = "ACCOUNT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Account Description"
                .Description = "Account Description"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            mySchema.Add(accountDescription)

            Dim addedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With addedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Upper-case capitalization applies to the user id fields, AddedBy here and
                ' ChangedBy below.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            mySchema.Add(addedBy)

            Dim addedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With addedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when InitializeSchema runs, and holds only the
                ' date part of the local date, with the time at midnight.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            mySchema.Add(addedOn)

            Dim changedBy As StringValuePropertyInfo = New StringValuePropertyInfo
            With changedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            mySchema.Add(changedBy)

            Dim changedOn As DateValuePropertyInfo = New DateValuePropertyInfo
            With changedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            mySchema.Add(changedOn)

            Dim concurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo
            With concurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' The accepted range runs twelve digits either side of zero, well inside the
                ' limits of Long.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            mySchema.Add(concurrencyId)

            Dim orgId As StringValuePropertyInfo = New StringValuePropertyInfo
            With orgId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            mySchema.Add(orgId)

            Dim orgUnitId As StringValuePropertyInfo = New StringValuePropertyInfo
            With orgUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataField
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            mySchema.Add(orgUnitId)

            ' Child collection of budget template details, composed under this account. Each
            ' RelationshipPair names a property on this record and the matching property on the
            ' child, and here the account key is paired with the child's Account property.
            Dim budgetTemplate As ListPropertyInfo = New ListPropertyInfo
            With budgetTemplate
                .Name = "BudgetTemplateItems"
                .Type = GetType(IFundRaisingEventBudgetTemplateDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventBudgetTemplateDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("BudgetAccount", "Account", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            mySchema.Add(budgetTemplate)

            ' Child collection of budget details, despite the variable's name. Unlike the template
            ' items, its rows are paired on three keys: the account plus both organization ids.
            Dim events As ListPropertyInfo = New ListPropertyInfo
            With events
                .Name = "BudgetDetails"
                .Type = GetType(IFundRaisingEventBudgetDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventBudgetDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("BudgetAccount", "FundRaisingEventAccount", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            mySchema.Add(events)

            ' This is the only schema this method registers on Schemas.
            Me.Schemas.Add(mySchema)
        End Sub
#End Region

        ''' <summary>
        ''' Uses reflection to find a public static PropertyDescriptors method on the resolved item
        ''' type; FlattenHierarchy makes inherited static methods count. If none is found, it falls
        ''' back to TypeDescriptor.GetProperties on that type.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim pi As System.Reflection.MethodInfo
            Dim objectType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventAccount))
            pi = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
            If pi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objectType)
            Else
                ' Invoke gets Nothing as both target and arguments because the method found is
                ' static and takes no parameters.
                Return CType(pi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class

    ''' <summary>Fund Raising Event Account</summary>
    <System.Serializable(), System.ComponentModel.Description("Fund Raising Event Account")> _
    Public Class FundRaisingEventAccount
        Inherits BusinessObject
        Implements IFundRaisingEventAccount

        ''' <summary>Creates a new instance of the object.</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Builds the object for a container with no backing row; Nothing is passed in the
            ' row's place.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            ' Binds the object to the given DataRow within its container.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>Creates a new instance of the object initialized with the specified Schema.</summary>
        ''' <param name="Schema">The schema to be used to initialize the object</param>
        Public Sub New(Schema As ISchema)
            ' Initializes the object directly from a schema, with no container involved.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that the Serializable attribute calls for; all state is
        ''' restored by the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Properties "

        ''' <summary>
        ''' Reports the collection class that holds this record type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(FundRaisingEventAccounts)
            End Get
        End Property

#Region " BudgetAccount "
        Public Overridable Property BudgetAccount As String Implements IFundRaisingEventAccount.BudgetAccount
            Get
                ' The string passed to Getter and Setter must match the schema property Name
                ' exactly; the other properties follow the same pattern.
                Return Getter(Of String)("BudgetAccount")
            End Get
            Set(Value As String)
                Setter(Of String)("BudgetAccount", Value)
            End Set
        End Property

#End Region

#Region " AccountName "
        Public Overridable Property AccountName As String Implements IFundRaisingEventAccount.AccountName
            Get
                Return Getter(Of String)("AccountName")
            End Get
            Set(Value As String)
                Setter(Of String)("AccountName", Value)
            End Set
        End Property

#End Region

#Region " AccountDescription "
        Public Overridable Property AccountDescription As String Implements IFundRaisingEventAccount.AccountDescription
            Get
                Return Getter(Of String)("AccountDescription")
            End Get
            Set(Value As String)
                Setter(Of String)("AccountDescription", Value)
            End Set
        End Property

#End Region

#Region " AddedBy "
        ''' <summary>
        ''' The audit fields (AddedBy, AddedOn, ChangedBy, ChangedOn) and ConcurrencyId have only
        ''' getters, so callers cannot set them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventAccount.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

#End Region

#Region " AddedOn "
        Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventAccount.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

#End Region

#Region " ChangedBy "
        Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventAccount.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

#End Region

#Region " ChangedOn "
        Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventAccount.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

#End Region

#Region " ConcurrencyId "
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventAccount.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " BudgetTemplateItems "
        ''' <summary>
        ''' The child collection is read through Getter like a scalar field; its rows are the ones
        ''' the schema links through BudgetAccount to Account.
        ''' </summary>
        Public Overridable ReadOnly Property BudgetTemplateItems As IFundRaisingEventBudgetTemplateDetails Implements IFundRaisingEventAccount.BudgetTemplateItems
            Get
                Return Getter(Of IFundRaisingEventBudgetTemplateDetails)("BudgetTemplateItems")
            End Get
        End Property

#End Region

#Region " OrganizationId "
        ''' <summary>
        ''' OrganizationId is one of the three keys that link this record to its BudgetDetails rows.
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements IFundRaisingEventAccount.OrganizationId
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(Value As String)
                Setter(Of String)("OrganizationId", Value)
            End Set
        End Property

#End Region

#Region " OrganizationUnitId "
        Public Overridable Property OrganizationUnitId As String Implements IFundRaisingEventAccount.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(Value As String)
                Setter(Of String)("OrganizationUnitId", Value)
            End Set
        End Property

#End Region

#Region " BudgetDetails "
        ''' <summary>
        ''' The budget details collection is linked by account and by both organization ids, as
        ''' declared in InitializeSchema.
        ''' </summary>
        Public Overridable ReadOnly Property BudgetDetails As IFundRaisingEventBudgetDetails Implements IFundRaisingEventAccount.BudgetDetails
            Get
                Return Getter(Of IFundRaisingEventBudgetDetails)("BudgetDetails")
            End Get
        End Property

#End Region

#End Region

#Region " Property Descriptors "
        ''' <summary>
        ''' Returns this type's bindable properties in a fixed order; the collection's
        ''' PropertyDescriptors finds this method by reflection and prefers it over TypeDescriptor.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' In VB, Dim names(9) gives ten slots, indexes 0 to 9, matching the ten assignments
            ' below.
            Dim names(9) As String
            Dim attributes(0) As Attribute
            ' Only the ten scalar fields are named, in schema order; the two child collections are
            ' not in the list.
            names(0) = "BudgetAccount"
            names(1) = "AccountName"
            names(2) = "AccountDescription"
            names(3) = "AddedBy"
            names(4) = "AddedOn"
            names(5) = "ChangedBy"
            names(6) = "ChangedOn"
            names(7) = "ConcurrencyId"
            names(8) = "OrganizationId"
            names(9) = "OrganizationUnitId"
            ' This attribute acts as a filter, so only properties marked Bindable(True) are
            ' requested from the type cache.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Sort(names) orders the descriptors by the given names, so a property missing from
            ' the array is not placed by this list.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventAccount)), attributes).Sort(names)
        End Function
#End Region
    End Class
End Namespace
