' Defines a typed, data-bound collection of fundraising expense records on top of
' BusinessObjectCollection. InitializeClass sets the collection name and namespace and resolves
' the list and item interfaces to concrete types through App.GetAPITypeForInterface.
' InitializeSchema then builds a single schema that maps each item property to a column of the
' FND_EXPENSE table, declares their limits, and links each expense to at most one fund, appeal and
' campaign. Fill(Long) narrows the base Filter to one expense id before loading, and the Item,
' Add, AddNew, CreateNew and Remove members wrap base calls with casts to IFundRaisingExpense.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo

''' <summary>
''' Serializable is paired with the SerializationInfo constructor below so instances can be rebuilt
''' from serialized data, and ListBindable/Bindable let designers and binding code treat the
''' collection as a bindable list.
''' </summary>
<Serializable()>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of FundRaisingExpense objects.")>
Public Class FundRaisingExpenses
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses

#Region " Property Descriptors "
#End Region

#Region " Events "
#End Region

#Region " Events Implementation "
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Has no body of its own, so only the base class's parameterless constructor runs.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit to the base constructor, which owns how they
    ''' scope the collection.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Creates the collection under a parent business object; a non-empty Name passed here survives
    ''' InitializeClass, which only fills in a default when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it hands info and context straight to the base, so any state to
    ''' restore must be handled there.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Initialize "

    ''' <summary>
    ''' Sets the identity and type information that the rest of the class reads, including
    ''' _ListInterface, which InitializeSchema uses for the schema name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only assigns the default when no name was supplied, so a collection created with an
        ' explicit Name keeps it.
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingExpenses"

        CALNENIXNamespace = NamespaceEnum.FundRaisingInfo

        ' The concrete list and item types are looked up from their interfaces at run time rather
        ' than hard-coded, so whichever implementation App maps to IFundRaisingExpense is the one
        ' this collection works with.
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses)
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingExpense)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region

#Region " Override Base Methods "

    ''' <summary>
    ''' Shadows the base indexer to return the typed interface; an out-of-range index yields Nothing
    ''' instead of throwing, e.g. with 3 items both nIndex 3 and nIndex -1 return Nothing, while
    ''' nIndex 2 returns the last item.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense
        Get
            ' And is not short-circuiting, so both comparisons are always evaluated; the result is
            ' the same as AndAlso here because neither comparison has side effects.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingExpense)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads expenses matching one id by rewriting the shared Filter and then calling the
    ''' parameterless Fill, e.g. Fill(42) leaves Filter with the single criterion
    ''' FundRaisingExpenseId = "42".
    ''' </summary>
    Public Overridable Overloads Sub Fill(FundRaisingExpenseId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses.Fill
        ' Reset clears any criteria left by earlier calls; without it the id condition would be
        ' combined with stale filters.
        Filter.Reset()
        ' The filter value is passed as text, so the Long is converted with CStr.
        Filter.Add("FundRaisingExpenseId", CStr(FundRaisingExpenseId))
        Fill()
    End Sub

#End Region

#Region " Add / Remove Methods "

    ''' <summary>
    ''' Returns the new item's index on the assumption that the base Add appends at the end, e.g.
    ''' adding to an empty collection returns 0.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException if the base creates an object that does not implement
    ''' IFundRaisingExpense.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses.AddNew
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingExpense)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this sets IsNewObjectFlag to True on the object from BaseCreateNew before
    ''' returning it.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses.CreateNew
        Dim objNew As IBusinessObject = BaseCreateNew()
        objNew.IsNewObjectFlag = True
        Return DirectCast(objNew, CALNENIX.API.FundRaisingInfo.IFundRaisingExpense)
    End Function

    ''' <summary>
    ''' Typed wrapper so callers can remove by interface reference; the base Remove does the work.
    ''' </summary>
    Public Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingExpense) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingExpenses.Remove
        MyBase.Remove(Item)
    End Sub
#End Region

#Region " InitializeSchema "

    ''' <summary>
    ''' Builds the metadata for FND_EXPENSE: one schema object is filled with property infos and
    ''' registered at the end; it reads _ListInterface, so it needs InitializeClass to have set that
    ''' field or FullName would fail on Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        'Creates the schema
        With objSchema
            ' The schema is named after the full name of the list interface.
            .Name = _ListInterface.FullName
            .ItemCaption = "FundRaising Expense"
            ' TableName combines with each property's ColumnName to tie item properties to
            ' database columns.
            .TableName = "FND_EXPENSE"
            .DatabaseObjectType = DatabaseObjectTypeEnum.Table
        End With

        ' These variables are reused across field blocks; each block assigns a fresh instance
        ' before configuring it, which keeps an info already passed to objSchema.Add from being
        ' overwritten by the next field.
        Dim objStringPropertyInfo As StringValuePropertyInfo
        Dim objLongPropertyInfo As LongValuePropertyInfo
        Dim objDatePropertyInfo As DateValuePropertyInfo
        Dim objCodePropertyInfo As CodePropertyInfo
        Dim objDecimalPropertyInfo As DecimalValuePropertyInfo
        Dim objListPropertyInfo As ListPropertyInfo

        'Defines the properties Value Properties.

        '----------------------
        '    FIELD
        '----------------------
        objLongPropertyInfo = New LongValuePropertyInfo
        ' FundRaisingExpenseId is the key: KeyPosition 1, required, auto-numbered with the number
        ' generated up front, and limited to 0 through 999999999999, i.e. at most 12 digits.
        With objLongPropertyInfo
            .Name = "FundRaisingExpenseId"
            .ColumnName = "FND_EXPENSE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "FND Expense ID"
            .Description = "This value property displays the fundraising expense ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            ' Every property defined in this schema, including the three relationships, uses
            ' ReadOnlyAccess.
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(objLongPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        ' OrganizationId and OrganizationUnitId are required, at most 8 characters, and both use
        ' the ORG type reference; they are also the first two matching keys in every relationship
        ' below.
        With objStringPropertyInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "ORG"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "ORG"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objDatePropertyInfo = New DateValuePropertyInfo
        ' ExpenseDate is required and available for advanced search.
        With objDatePropertyInfo
            .Name = "ExpenseDate"
            .ColumnName = "EXPENSE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Expense Date"
            .Description = "This value property displays the expense date."
            .IsValueType = True
            .IsRequired = True
            ' The default is computed once, when InitializeSchema runs: the server date with the
            ' time part dropped, and that value stays fixed in this schema object.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objDatePropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        ' Description is required with at most 100 characters, while ExpenseReference further down
        ' shares the COMMENTS_SHORT type and length but is optional.
        With objStringPropertyInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 100
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "COMMENTS_SHORT"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objDecimalPropertyInfo = New DecimalValuePropertyInfo
        ' ExpenseAmount is required, defaults to 0 and is bounded from 0 to 9999999999999.99, i.e.
        ' 13 whole digits and 2 decimals; the D suffix keeps the bound a Decimal literal rather
        ' than a Double.
        With objDecimalPropertyInfo
            .Name = "ExpenseAmount"
            .ColumnName = "EXPENSE_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Expense Amount"
            .Description = "This value property displays the expense amount."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "AMOUNT"
            .IsAvailableforAdvancedSearch = True
        End With
        objSchema.Add(objDecimalPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "ExpenseReference"
            .ColumnName = "EXPENSE_REFERENCE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Reference Number"
            .Description = "This value property displays the expense reference number."
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "COMMENTS_SHORT"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            ' Campaign, Fund and Appeal are optional codes of up to 24 characters; each one is the
            ' third matching key of the relationship with the same name below.
            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Campaign"
            .Description = "This value property displays the campaign."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "CAMPAIGN_CODE"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Fund"
            .Description = "This value property displays the fund."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "FUND_CODE"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Appeal"
            .Description = "This value property displays the appeal."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "APPEAL_CODE"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            ' AddedBy is required with up to 20 characters, whereas ChangedBy and the
            ' AddedOn/ChangedOn dates carry no IsRequired setting.
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objDatePropertyInfo = New DateValuePropertyInfo
        With objDatePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDatePropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objStringPropertyInfo = New StringValuePropertyInfo
        With objStringPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.NoRestriction
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(objStringPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objDatePropertyInfo = New DateValuePropertyInfo
        With objDatePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "datetime"
        End With
        objSchema.Add(objDatePropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objLongPropertyInfo = New LongValuePropertyInfo
        With objLongPropertyInfo
            ' ConcurrencyId has the same 0 through 999999999999 range as the key but is neither
            ' required nor auto-numbered.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(objLongPropertyInfo)

        '----------------------
        '    FIELD
        '----------------------
        objCodePropertyInfo = New CodePropertyInfo
        ' A code property rather than a plain value: its Type is AppCode and it is required and
        ' searchable.
        With objCodePropertyInfo
            .Name = "ExpenseClassCode"
            .ColumnName = "EXPENSE_CLASS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Expense Class"
            .Description = "This code property displays the Expense Class code."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.ReadOnlyAccess
            ' The two CodeParameter entries carry the subsystem "FND" and type "EXPENSE_CLASS"
            ' that qualify which codes this property refers to.
            .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "EXPENSE_CLASS", False))
        End With
        objSchema.Add(objCodePropertyInfo)

        '----------------------
        '    RELATIONSHIP
        '----------------------
        objListPropertyInfo = New ListPropertyInfo
        ' FundInfo links an expense to at most one IFundRaisingFund (MinOccurs 0, MaxOccurs 1),
        ' found in the IFundRaisingFunds collection.
        With objListPropertyInfo
            .Name = "FundInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Fund Information"
            .Description = "This list property displays information about the Fund."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
                .MinOccurs = 0
                .MaxOccurs = 1
                ' The three pairs together form the match: a fund is related only when
                ' OrganizationId, OrganizationUnitId and Fund all agree, and values propagate from
                ' the fund to this expense, matching the relationship type set below.
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.FromTargetToCurrent))
                .RelationshipType = RelationshipTypeEnum.FromTargetToCurrent
            End With
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        objSchema.Add(objListPropertyInfo)

        '----------------------
        '    RELATIONSHIP
        '----------------------
        objListPropertyInfo = New ListPropertyInfo
        ' AppealInfo follows the same 0-to-1 pattern against IFundRaisingAppeals, matching on
        ' organization, organization unit and Appeal.
        With objListPropertyInfo
            .Name = "AppealInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Appeal Information"
            .Description = "This list property displays information about the Appeal."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
                .MinOccurs = 0
                .MaxOccurs = 1
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.FromTargetToCurrent))
                .RelationshipType = RelationshipTypeEnum.FromTargetToCurrent
            End With
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        objSchema.Add(objListPropertyInfo)

        '----------------------
        '    RELATIONSHIP
        '----------------------
        objListPropertyInfo = New ListPropertyInfo
        ' CampaignInfo follows the same pattern against IFundRaisingCampaigns, matching on
        ' organization, organization unit and Campaign.
        With objListPropertyInfo
            .Name = "CampaignInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Campaign Information"
            .Description = "This list property displays information about the Campaign."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
                .MinOccurs = 0
                .MaxOccurs = 1
                .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromTargetToCurrent))
                .Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.FromTargetToCurrent))
                .RelationshipType = RelationshipTypeEnum.FromTargetToCurrent
            End With
            .AccessModifier = AccessModifiers.ReadOnlyAccess
        End With
        objSchema.Add(objListPropertyInfo)

        ' The schema is registered only after all properties and relationships are added, so the
        ' registered schema is complete.
        Schemas.Add(objSchema)

    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    '''  PropertyDescriptors for business classes caches the respective PropertyDescriptors collection so that its created only once. 
    ''' Since this shared function has the same name in all business classes, it hides the one in the base class.
    ''' </summary>
    ''' 
    Public Shared Shadows Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        ' Resolves the concrete item type at run time and looks for a public static
        ' PropertyDescriptors method on it, including ones inherited from base classes because of
        ' FlattenHierarchy.
        Dim theInterfaceType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingExpense))
        Dim method As System.Reflection.MethodInfo = theInterfaceType.GetMethod("PropertyDescriptors", (Global.System.Reflection.BindingFlags.FlattenHierarchy Or (Global.System.Reflection.BindingFlags.Static Or Global.System.Reflection.BindingFlags.Public)))
        ' When the item type has no such method, the descriptors come from
        ' TypeDescriptor.GetProperties on that type.
        If (method Is Nothing) Then
            Return Global.System.ComponentModel.TypeDescriptor.GetProperties(theInterfaceType)
        Else
            ' Invokes the static method with no instance and no arguments and casts its result.
            Return CType(method.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
