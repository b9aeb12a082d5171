' Presents fund-raising event budget detail records as a typed, bindable collection built on
' BusinessObjectCollection. InitializeClass records the collection's name, namespace and list and
' item types, and InitializeSchema then describes the backing table, its columns and three related
' lists for the base class. InitializeSchema reads _ListInterface, so InitializeClass must run
' before it. Fill narrows a load to one composite key of detail id and account. Item, Add, AddNew,
' CreateNew and Remove wrap base members with casts to IFundRaisingEventBudgetDetail, and the
' Shared PropertyDescriptors hands binding metadata over to the concrete item class.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations


Namespace FundRaisingInfo

''' <summary>
''' Serializable enables the deserialization constructor below, and the ListBindable and Bindable
''' attributes let component-model designers and data binding treat the collection as a bindable
''' list.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Description("A collection of Fund Raising Event Budget Detail objects")> _
<System.ComponentModel.Bindable(True)> _
Public Class FundRaisingEventBudgetDetails
    Inherits BusinessObjectCollection
    Implements IFundRaisingEventBudgetDetails


    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingEventBudgetDetails" /> class.
    ''' </summary>
    Public Sub New()
        ' Builds an empty collection with no organization scope and no parent, and leaves all
        ' setup to the base constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingEventBudgetDetails" /> class.
    ''' </summary>
    ''' <param name="OrgId">The org id.</param>
    ''' <param name="OrgUnitId">The org unit id.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes the organization and organization unit identifiers to the base class, which
        ' scopes the collection to them.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="FundRaisingEventBudgetDetails" /> class.
    ''' </summary>
    ''' <param name="Name">The Object Name.</param>
    ''' <param name="ParentObject">The parent object.</param>
    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As IBusinessObject)
        ' Creates a named collection owned by another business object, such as the list behind a
        ' parent's list property.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The serialization runtime calls this constructor through reflection and no code does, which
    ''' is why the uncalled-code analysis warning is suppressed.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public Sub New(
        ByVal info As System.Runtime.Serialization.SerializationInfo,
        ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The base class restores the state from the SerializationInfo.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Fills in the type information that InitializeSchema and the item casts below depend on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept. Only an empty name gets the default.
        If Name.Length = 0 Then
            Name = "FundRaisingEventBudgetDetails"
        End If

        CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(IFundRaisingEventBudgetDetails)
        ' The concrete list and item classes are looked up from their interfaces at run time
        ' rather than named here, so the mapping held by App decides which classes are used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IFundRaisingEventBudgetDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Gets the <see cref="IFundRaisingEventBudgetDetail"/> with the specified N index.
    ''' </summary>
    ''' <value>
    ''' The <see cref="IFundRaisingEventBudgetDetail"/>.
    ''' </value>
    ''' <param name="nIndex">Index of the n.</param>
    ''' <returns></returns>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventBudgetDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails.Item
        Get
            ' Indexes outside 0 to Count-1 return Nothing rather than throwing. With three items,
            ' indexes -1 and 3 both give Nothing, and 0 to 2 give an item. And evaluates both
            ' comparisons, which is harmless because neither one can fail.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(Items(nIndex), IFundRaisingEventBudgetDetail)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Fills the specified FundRaisingEventBudgetDetail Id.
    ''' </summary>
    ''' <param name="FundRaisingEventBudgetDetailId">The Fund Raising Event Budget Detail Id.</param>
    ''' <param name="Account">The account number.</param>
    Public Overridable Shadows Sub Fill(ByVal FundRaisingEventBudgetDetailId As Long, ByVal Account As String)

        ' The filter is reset before the key values are added, so this load is constrained by
        ' these two conditions only.
        Filter.Reset()
        ' The filter takes strings, so the id is converted first. For example, 42 is added as
        ' "42".
        Filter.Add("FundRaisingEventBudgetDetailId", CStr(FundRaisingEventBudgetDetailId))
        ' Together with the id, Account forms the two-part key declared by KeyPosition 1 and 2 in
        ' InitializeSchema.
        Filter.Add("Account", Account)

        ' The base Fill performs the load with the filter that was just built.
        MyBase.Fill()

    End Sub

    ''' <summary>
    ''' Adds the specified FundRaisingEventBudgetDetail item
    ''' </summary>
    ''' <param name="Item">The new FundRaisingEventBudgetDetail item to add to the collection</param>
    Public Function Add(ByVal Item As IFundRaisingEventBudgetDetail) As Integer Implements IFundRaisingEventBudgetDetails.Add

        ' Count - 1 is returned as the new item's index on the basis that the base Add appends it
        ' at the end. Two items before the call give Count 3 after it, so the method returns 2.
        MyBase.Add(Item)
        Return Count - 1

    End Function

    ''' <summary>
    ''' Add a new item to the collection and return a reference to it.
    ''' </summary>
    ''' <returns>Reference to the new item.</returns>
    Public Shadows Function AddNew() As IFundRaisingEventBudgetDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails.AddNew
        ' Shadows the untyped base AddNew so callers get the item interface without casting.
        Return CType(MyBase.AddNew(), IFundRaisingEventBudgetDetail)
    End Function

    ''' <summary>
    ''' Creates a new FundRaisingEventBudgetDetail item
    ''' </summary>
    ''' <returns>The created item</returns>
    Public Function CreateNew() As IFundRaisingEventBudgetDetail
        ' Unlike AddNew, this explicitly sets IsNewObjectFlag on the object produced by
        ' BaseCreateNew before handing it back typed.
        Dim nObject As IBusinessObject = MyBase.BaseCreateNew
        nObject.IsNewObjectFlag = True
        Return CType(nObject, IFundRaisingEventBudgetDetail)

    End Function

    ''' <summary>
    ''' Removes the specified item from the collection
    ''' </summary>
    ''' <param name="Item">The item to remove</param>
    Public Shadows Sub Remove(ByVal Item As IFundRaisingEventBudgetDetail) Implements IFundRaisingEventBudgetDetails.Remove

        ' Shadows the base Remove to accept only the typed item interface.
        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Describes the FND_EVENT_BUDGET_DETAIL table for the base class. Each property gets a name,
    ''' column, CLR type, caption, limits and a TypeRef, and the completed schema is registered at
    ''' the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim nAccount As StringValuePropertyInfo
        Dim nActualAmount As DecimalValuePropertyInfo
        Dim nAddedBy As StringValuePropertyInfo
        Dim nAddedOn As DateValuePropertyInfo
        Dim nBudgetAmount As DecimalValuePropertyInfo
        Dim nChangedBy As StringValuePropertyInfo
        Dim nChangedOn As DateValuePropertyInfo
        Dim nClosedActualAmount As DecimalValuePropertyInfo
        Dim nCompanyNumber As StringValuePropertyInfo
        Dim nConcurrencyId As LongValuePropertyInfo
        Dim nDescription As StringValuePropertyInfo
        Dim nEventAccountInfo, nEventBudgetExpenses, nEventProductMapInfo As ListPropertyInfo
        Dim nBudgetDetailId, nBudgetId, nProductMapId As LongValuePropertyInfo
        Dim nOrganizationId, nOrganizationUnitId As StringValuePropertyInfo
        Dim nRequiredItemFlag As BooleanValuePropertyInfo
        Dim nVariance As DecimalValuePropertyInfo
        Dim nSchema As ISchema

        nSchema = New Schema
        ' The schema is named after the list interface's full name, so _ListInterface must already
        ' be set by InitializeClass.
        nSchema.Name = _ListInterface.FullName
        nSchema.ItemCaption = "Fund Raising Event Budget Detail"
        nSchema.TableName = "FND_EVENT_BUDGET_DETAIL"
        nSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' First part of the key. The value is auto-numbered and generated upfront, read-only on
        ' update, and limited to 0 through 999999999999, which is twelve nines.
        nBudgetDetailId = New LongValuePropertyInfo
        With nBudgetDetailId
            .Name = "FundRaisingEventBudgetDetailId"
            .ColumnName = "FND_EVENT_BUDGET_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Event Budget Detail Id"
            .Description = "Event Budget Detail Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "BIGINT"
        End With
        nSchema.Add(nBudgetDetailId)

        ' Required link to the parent budget. It shares the key column's range but is not part of
        ' the key.
        nBudgetId = New LongValuePropertyInfo
        With nBudgetId
            .Name = "FundRaisingEventBudgetId"
            .ColumnName = "FND_EVENT_BUDGET_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Event Budget Id"
            .Description = "Event Budget Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "BIGINT"
        End With
        nSchema.Add(nBudgetId)

        nCompanyNumber = New StringValuePropertyInfo
        With nCompanyNumber
            .Name = "CompanyNumber"
            .ColumnName = "COMPANY_NUMBER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Company Number"
            .Description = "Company number"
            .IsValueType = True
            .MaxLength = 5
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "COMPANY_NUMBER"
        End With
        nSchema.Add(nCompanyNumber)

        ' KeyPosition 2 makes Account the second half of the composite key after the detail id.
        ' Fill and the EventBudgetExpenses relationship both use that same pair.
        nAccount = New StringValuePropertyInfo
        With nAccount
            .Name = "Account"
            .ColumnName = "ACCOUNT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Account"
            .Description = "Account"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 32
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "ACCOUNT_NO"
        End With
        nSchema.Add(nAccount)

        ' Organization and organization unit ids are required, limited to 8 characters and set to
        ' uppercase capitalization.
        nOrganizationId = New StringValuePropertyInfo
        With nOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "ORG"
        End With
        nSchema.Add(nOrganizationId)

        nOrganizationUnitId = New StringValuePropertyInfo
        With nOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "ORG"
        End With
        nSchema.Add(nOrganizationUnitId)

        nDescription = New StringValuePropertyInfo
        With nDescription
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Description"
            .Description = "Description"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "LONG_DESCRIPTION"
        End With
        nSchema.Add(nDescription)

        ' BudgetAmount is required and ranges from 0 to 9999999999999.99, which is thirteen
        ' integer digits and two decimals. ActualAmount and ClosedActualAmount below share that
        ' range but are optional.
        nBudgetAmount = New DecimalValuePropertyInfo
        With nBudgetAmount
            .Name = "BudgetAmount"
            .ColumnName = "BUDGET_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Budget Amount"
            .Description = "Budget Amount"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "AMOUNT"
        End With
        nSchema.Add(nBudgetAmount)

        nActualAmount = New DecimalValuePropertyInfo
        With nActualAmount
            .Name = "ActualAmount"
            .ColumnName = "ACTUAL_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Actual Amount"
            .Description = "Actual Amount"
            .IsValueType = True
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "AMOUNT"
        End With
        nSchema.Add(nActualAmount)

        ' RequiredItemFlag defaults to False when no value is given.
        nRequiredItemFlag = New BooleanValuePropertyInfo
        With nRequiredItemFlag
            .Name = "RequiredItemFlag"
            .ColumnName = "REQUIRED_ITEM_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Required"
            .Description = "Required"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "YES_NO"
        End With
        nSchema.Add(nRequiredItemFlag)

        nClosedActualAmount = New DecimalValuePropertyInfo
        With nClosedActualAmount
            .Name = "ClosedActualAmount"
            .ColumnName = "CLOSED_ACTUAL_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Closed Actual Amount"
            .Description = "Closed Actual Amount"
            .IsValueType = True
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "AMOUNT"
        End With
        nSchema.Add(nClosedActualAmount)

        ' The added-by and added-on audit columns are required. The changed-by and changed-on
        ' columns below are optional.
        nAddedBy = New StringValuePropertyInfo
        With nAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "USER_ID"
        End With
        nSchema.Add(nAddedBy)

        nAddedOn = New DateValuePropertyInfo
        With nAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated when this schema is built, so the default is the date
            ' InitializeSchema ran, not the date a record is saved.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "datetime"
        End With
        nSchema.Add(nAddedOn)

        nChangedBy = New StringValuePropertyInfo
        With nChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "USER_ID"
        End With
        nSchema.Add(nChangedBy)

        nChangedOn = New DateValuePropertyInfo
        With nChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "datetime"
        End With
        nSchema.Add(nChangedOn)

        ' ConcurrencyId is required and, unlike the id columns, accepts negative values down to
        ' -999999999999.
        nConcurrencyId = New LongValuePropertyInfo
        With nConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "CONCURRENCY_ID"
        End With
        nSchema.Add(nConcurrencyId)

        ' Foreign key to an event product map. It has a minimum of 0 and no maximum set.
        nProductMapId = New LongValuePropertyInfo
        With nProductMapId
            .Name = "FundRaisingEventProductMapId"
            .ColumnName = "FND_EVENT_PRODUCT_MAP_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Event Product Map Id"
            .Description = "Event Product Map Id"
            .IsValueType = True
            .MinValue = 0
            .AccessModifier = AccessModifiers.PRIVATESET
            .TypeRef = "BIGINT"
        End With
        nSchema.Add(nProductMapId)

        ' Optional one-to-one link to a product map (MinOccurs 0, MaxOccurs 1). The pair matches
        ' FundRaisingEventProductMapId on both sides and propagates the value from this record to
        ' the target.
        nEventProductMapInfo = New ListPropertyInfo
        With nEventProductMapInfo
            .Name = "EventProductMapInfo"
            .Type = GetType(IFundRaisingEventProductMap)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Event Product Map"
            .Description = "Event Product Map"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventProductMaps)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("FundRaisingEventProductMapId", "FundRaisingEventProductMapId", True, ValuePropogationFlags.FROM_THIS_TO_TARGET))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PRIVATESET
        End With
        nSchema.Add(nEventProductMapInfo)

        ' One-to-many link to budget expenses. It joins on both halves of the composite key, the
        ' detail id and the account, and pushes both values from this record into the expense
        ' records.
        nEventBudgetExpenses = New ListPropertyInfo
        With nEventBudgetExpenses
            .Name = "EventBudgetExpenses"
            .Type = GetType(IFundRaisingEventBudgetExpenses)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Event Budget Expense"
            .Description = "Event Budget Expense"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventBudgetExpenses)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("FundRaisingEventBudgetDetailId", "FundRaisingEventBudgetDetailId", True, ValuePropogationFlags.FROM_THIS_TO_TARGET))
            .Relationship.Add(New RelationshipPair("Account", "Account", True, ValuePropogationFlags.FROM_THIS_TO_TARGET))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_MANY
            .AccessModifier = AccessModifiers.PRIVATESET
        End With
        nSchema.Add(nEventBudgetExpenses)

        ' Optional one-to-one link to an event account. Here the local Account matches a
        ' differently named target property, BudgetAccount, and the value propagates from this
        ' record to the target.
        nEventAccountInfo = New ListPropertyInfo
        With nEventAccountInfo
            .Name = "EventAccountInfo"
            .Type = GetType(IFundRaisingEventAccount)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Event Accounts"
            .Description = "Event Accounts"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventAccounts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("Account", "BudgetAccount", True, ValuePropogationFlags.FROM_THIS_TO_TARGET))
            .Relationship.RelationshipType = RelationshipTypeEnum.ONE_TO_ONE
            .AccessModifier = AccessModifiers.PRIVATESET
        End With
        nSchema.Add(nEventAccountInfo)

        ' Unlike every other value property in this schema, Variance is given no ColumnName, so no
        ' table column is named for it here.
        nVariance = New DecimalValuePropertyInfo
        With nVariance
            .Name = "Variance"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Variance"
            .Description = "Variance"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PRIVATESET
        End With
        nSchema.Add(nVariance)


        ' Registers the finished schema with the base class.
        MyBase.Schemas.Add(nSchema)

    End Sub

    ''' <summary>
    ''' Binding metadata is taken from the concrete item class resolved through App. The lookup
    ''' covers public static methods, including inherited ones through FlattenHierarchy.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim nClassType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventBudgetDetail))
        Dim nInfo As Reflection.MethodInfo = nClassType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If nInfo Is Nothing Then
            ' When the item class has no such method, standard component-model reflection over the
            ' class's properties is used instead.
            Return ComponentModel.TypeDescriptor.GetProperties(nClassType)
        Else
            ' The method is static, so it is invoked with no target instance and no arguments, and
            ' its result is cast to the descriptor collection.
            Return CType(nInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
End Class

End Namespace
