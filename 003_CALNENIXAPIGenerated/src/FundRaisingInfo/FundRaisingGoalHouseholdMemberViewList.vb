' Provides a typed, data-bindable collection of household-member rows for fund raising goals,
' mapped to a database view. The constructors only forward to the base collection. InitializeClass
' names the list and resolves the concrete list and item types from their interfaces.
' InitializeSchema then describes every column, the two-part key and three optional lookup
' relationships; its schema name comes from the list interface set in InitializeClass. Fill takes
' a goal id, replaces the filter with that single criterion and delegates the load to the base.
' The typed Add, AddNew, CreateNew, Remove and indexer members cast between IBusinessObject and
' the item interface, and the shared PropertyDescriptors gives binding code the item type's
' property list.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region
#Region " Imports "

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

#End Region
Namespace FundRaisingInfo

    ''' -----------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of Fund Raising Goal Household Member View objects
    ''' </summary>
    ''' -----------------------------------------------------------------------------------------------------------
    <Serializable(), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of Fund Raising Goal Household Member View objects"), _
    System.ComponentModel.ListBindable(True)> _
    Public Class FundRaisingGoalHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList

#Region " Initialize "

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new FundRaisingGoalHouseholdMemberViewList.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Sub New()

            ' No state is set here. InitializeClass supplies the class name as a default only when
            ' Name is still empty.
            MyBase.New()

        End Sub

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new FundRaisingGoalHouseholdMemberViewList.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            ' Both organization values go straight to the base collection. Nothing in this class
            ' reads them again.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new FundRaisingGoalHouseholdMemberViewList.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            ' If the name given here becomes Me.Name, InitializeClass keeps it, because that
            ' method assigns a name only when Name has zero length.
            MyBase.New(Name, ParentObject)

        End Sub

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new FundRaisingGoalHouseholdMemberViewList.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' This has the signature .NET custom deserialization uses for a Serializable type, and
            ' it hands the stored state to the base. Removing it can stop a serialized list from
            ' being read back.
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Fills the fields the base collection and InitializeSchema rely on. Each interface is
        ''' assigned before its concrete type is looked up, because the lookup takes that interface
        ''' as input. InitializeSchema also reads _ListInterface.FullName, so it depends on this
        ''' field being set.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A non-empty name that is already present, for example one passed to the
            ' Name/ParentObject constructor, is left untouched. Only an empty name is replaced
            ' with the class name.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingGoalHouseholdMemberViewList"

            ' Records which CALNENIX area the list belongs to, using the FundRaisingInfo value of
            ' NamespaceEnum.
            Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo

            ' The list interface is stored so App.GetAPITypeForInterface can map it to the
            ' registered concrete list type on the next line.
            Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList)
            ' The concrete type comes from the application's interface-to-type mapping, not from a
            ' fixed class reference. A different registration for this interface therefore changes
            ' _ListType.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)

            ' Item interface and item type are resolved the same way as the list pair.
            ' PropertyDescriptors is Shared and cannot read these instance fields, so it repeats
            ' the lookup for the same interface itself.
            Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)
            ' _ItemType holds the concrete class registered for the item interface, found at run
            ' time through App.GetAPITypeForInterface.
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region
#Region " Business Methods "

#End Region
#Region " Properties "

        ''' <summary>
        ''' This indexer is typed to the item interface. It checks the index against Items.Count and
        ''' returns Nothing for out-of-range indexes instead of throwing. For example, with three
        ''' items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so callers must test
        ''' for Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView

            Get
                ' The stored base item is cast to the item interface. An element that does not
                ' implement that interface would make CType throw InvalidCastException.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)
                Return Nothing
            End Get

        End Property

#End Region
#Region " Public Methods "

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Fill the collection with a list of objects that meet certain criteria
        ''' </summary>
        ''' <remarks>
        ''' May be overloaded to allow for additional criteria
        ''' </remarks>
        ''' -----------------------------------------------------------------------------------------------------------
        Overridable Overloads Sub Fill(ByVal FundRaisingCustomerGoalId As Long)

            ' The filter is cleared before the new criterion is added, so criteria from an earlier
            ' Fill call or set by a caller are not combined with this goal id.
            Me.Filter.Reset()

            ' The key "FundRaisingCustomerGoalId" matches the Name of the key-position-1 column in
            ' InitializeSchema. The filter takes text, so CStr turns a goal id of 1234 into
            ' "1234".
            Me.Filter.Add("FundRaisingCustomerGoalId", CStr(FundRaisingCustomerGoalId))

            ' The parameterless base Fill performs the load using the filter built above.
            ' Overloads that add more criteria should likewise reset, add their entries and then
            ' call this.
            Me.Fill()

        End Sub

#End Region
#Region " Collection Methods "

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Add an object to the collection.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList.Add

            ' The item must also implement IBusinessObject. Otherwise CType throws
            ' InvalidCastException before anything is added. A Nothing argument passes the cast as
            ' Nothing.
            MyBase.Add(CType(Item, IBusinessObject))

            ' The return value is the last index after the add. That is the new item's position
            ' when the base appends at the end; for example, adding to an empty list returns 0,
            ' and adding to a list of five returns 5.
            Return Me.Count - 1

        End Function

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new Fund Raising Goal Household Member View, add it to the collection,
        ''' and return it to the caller.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList.AddNew

            'Add the item to the collection
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)

        End Function

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Create a new Fund Raising Goal Household Member View and return to the caller.  
        ''' Note that the object is not automatically added to the collection.  The caller 
        ''' should manually add it at the appropriate time by calling Add().
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList.CreateNew

            'Create a new Fund Raising Goal Household Member View
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()

            'Set the status to NEW
            Item.IsNewObjectFlag = True

            'Return the new object
            Return CType(Item, CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView)

        End Function

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Remove an object from the collection.  Note that the objects are not 
        ''' automatically scheduled for deletion.  The caller must call Delete
        ''' on the object for it to be scheduled for deletion.
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList.Remove

            ' The same IBusinessObject cast as in Add is applied, so the argument must implement
            ' that interface. Only the collection membership changes here.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region
#Region " Schema Internal Methods "

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Initialize Schema.
        ''' </summary>
        ''' <remark>
        ''' WARNING: THIS ROUTINE IS CODE GENERATED.  ANY CHANGES MADE TO THIS ROUTINE
        ''' WILL BE OVER-WRITTEN WHEN THIS FILE IS REGENERATED.
        ''' </remark>
        ''' -----------------------------------------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()

            ' A new schema is built on every call and is registered only at the end, through
            ' Schemas.Add. Columns are appended in the order below, and keys are marked by
            ' KeyPosition rather than by that order.
            Dim oSchema As ISchema = New Schema
            ' The schema is named after the list interface, giving
            ' "CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberViewList".
            oSchema.Name = _ListInterface.FullName
            ' The caption names a single item in user-facing text, while the schema name above
            ' identifies the list interface.
            oSchema.ItemCaption = "Fund Raising Goal Household Member View"
            ' The underlying database object is named here. The DatabaseObjectType set two lines
            ' below marks it as a view, not a table.
            oSchema.TableName = "FND_GOAL_HH_MEMBER_VW"
            ' CBool("False") evaluates to False, so the primary search group is switched off for
            ' this list.
            oSchema.UsePrimarySearchGroup = CBool("False")
            ' The object type is marked as a database view.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            ' These variables are reused for several columns. Each gets a fresh New instance
            ' before its With block, so settings for one column never carry over to the one added
            ' before it.
            Dim pi As LongValuePropertyInfo
            Dim ipi As IntegerValuePropertyInfo
            Dim si As StringValuePropertyInfo
            Dim dtpi As DateValuePropertyInfo
            Dim bpi As BooleanValuePropertyInfo
            Dim dpi As DecimalValuePropertyInfo
            Dim cpi As CodePropertyInfo
            Dim lpi As ListPropertyInfo

            ' The first column is the household member id, a required whole number that forms the
            ' second half of the key.
            pi = New LongValuePropertyInfo()
            With pi
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                ' Together with FundRaisingCustomerGoalId at position 1, this makes a two-part
                ' key. A row is identified by goal plus household member, so one member can appear
                ' under several goals.
                .KeyPosition = 2
                ' The limit of twelve nines, 999999999999, is the largest twelve-digit value.
                ' FundRaisingCustomerGoalId uses the same limit.
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(pi)

            si = New StringValuePropertyInfo()
            With si
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from a runtime parameter converted with CInt, not a constant,
                ' so it can change per installation. The padding settings describe left padding
                ' with "0" up to that length; at a length of 8, for example, 123 would take the
                ' form 00000123. MasterCustomerId repeats these settings.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                ' The name is optional, because IsRequired is not set, and is limited to 80
                ' characters.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(si)

            pi = New LongValuePropertyInfo()
            With pi
                .Name = "FundRaisingCustomerGoalId"
                .ColumnName = "FND_CUSTOMER_GOAL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fund Raising Customer Goal Id"
                .Description = "Fund Raising Customer Goal Id"
                .IsValueType = True
                .IsRequired = True
                ' This is the first key column in the schema, with CustomerHouseholdMemberId
                ' second. It is also the column the Fill overload filters on.
                .KeyPosition = 1
                ' Same twelve-digit ceiling as the member id, since both use the NUMERIC_ID type
                ' reference.
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(pi)

            si = New StringValuePropertyInfo()
            With si
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and unit ids are both limited to eight characters and share the ORG
                ' type reference. Each of the three lookup relationships at the end of this
                ' routine matches on both of them.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' These settings repeat those of CustomerHouseholdId: the runtime-configured
                ' length, left zero padding and the CUSTOMER_ID type reference.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Numeric
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(si)

            ipi = New IntegerValuePropertyInfo()
            With ipi
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' A maximum of 999 limits the sub customer id to three digits.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(ipi)

            ' The begin date is required and has no default.
            dtpi = New DateValuePropertyInfo()
            With dtpi
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(dtpi)

            dtpi = New DateValuePropertyInfo()
            With dtpi
                .Name = "GoalBeginDate"
                .ColumnName = "GOAL_BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Goal Begin Date"
                .Description = "Goal Begin Date"
                .IsValueType = True
                ' The default is computed once, when this schema is built, as the server date with
                ' its time part removed. A schema built at 14:30 on a given day gets midnight of
                ' that day as its default.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(dtpi)

            ' The goal end date is optional and has no default, so rows may have an open-ended
            ' goal.
            dtpi = New DateValuePropertyInfo()
            With dtpi
                .Name = "GoalEndDate"
                .ColumnName = "GOAL_END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Goal End Date"
                .Description = "Goal End Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(dtpi)

            bpi = New BooleanValuePropertyInfo()
            With bpi
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                ' New rows default to active.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(bpi)

            si = New StringValuePropertyInfo()
            With si
                .Name = "FiscalYear"
                .ColumnName = "FISCAL_YEAR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fiscal Year"
                .Description = "Fiscal Year"
                .IsValueType = True
                .IsRequired = True
                ' Fiscal year is required text of at most four characters. The schema stores it as
                ' varchar rather than as a number.
                .MaxLength = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                ' Fund, Appeal and Campaign are each optional codes of up to 24 characters. Each
                ' is also the third matching field of the FundInfo, AppealInfo and CampaignInfo
                ' relationships below.
                .Name = "Fund"
                .ColumnName = "FUND"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fund"
                .Description = "Fund"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FUND_CODE"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                .Name = "Appeal"
                .ColumnName = "APPEAL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Appeal"
                .Description = "Appeal"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPEAL_CODE"
            End With
            oSchema.Add(si)

            si = New StringValuePropertyInfo()
            With si
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Campaign"
                .Description = "Campaign"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Numeric
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CAMPAIGN_CODE"
            End With
            oSchema.Add(si)

            dpi = New DecimalValuePropertyInfo()
            With dpi
                .Name = "GoalAmount"
                .ColumnName = "GOAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Goal Amount"
                .Description = "Goal Amount"
                .IsValueType = True
                .IsRequired = True
                ' A maximum of 9999999999999.99 allows thirteen whole digits and two decimal
                ' places. ActualDonationAmount uses the same ceiling.
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(dpi)

            si = New StringValuePropertyInfo()
            With si
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                ' Comments allow up to 2000 characters and are optional.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(si)

            dpi = New DecimalValuePropertyInfo()
            With dpi
                .Name = "ActualDonationAmount"
                .ColumnName = "ACTUAL_DONATION_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Actual Donation Amount"
                .Description = "Actual Donation Amount"
                .IsValueType = True
                .IsRequired = True
                ' The actual donation amount is marked read-only for both insert and update, and
                ' it defaults to 0. It is also required, so rows created through this list carry 0
                ' unless another path sets it.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(dpi)

            ' The expected donation type is a code value of type AppCode, not plain text. The two
            ' parameters below pass the code type PRODUCT_TYPE and the subsystem FND with it.
            cpi = New CodePropertyInfo()
            With cpi
                .Name = "ExpectedDonationTypeCode"
                .ColumnName = "EXPECTED_DONATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Expected Donation Type"
                .Description = "Expected Donation Type"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            oSchema.Add(cpi)

            ' AppealInfo links each row to at most one appeal, as a one-to-one relationship with
            ' zero allowed. The match is on organization id, organization unit id and appeal code,
            ' and the ValuePropogationFlags.None flags are passed with each pair.
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "AppealInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
                .PropertyType = PropertyTypeEnum.ObjectList
                .Caption = "API.FundRaisingInfo.IFundRaisingAppeal"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(lpi)

            ' CampaignInfo follows the same pattern as AppealInfo, matching organization id,
            ' organization unit id and campaign code against the campaigns collection. Zero or one
            ' campaign is allowed.
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "CampaignInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
                .PropertyType = PropertyTypeEnum.ObjectList
                .Caption = "CampaignInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(lpi)

            ' FundInfo completes the three lookups, matching organization id, organization unit id
            ' and fund code against the funds collection. Zero or one fund is allowed.
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "FundInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
                .PropertyType = PropertyTypeEnum.ObjectList
                .Caption = "FundInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With
            oSchema.Add(lpi)

            ' The schema is registered only after all columns and relationships have been added to
            ' it.
            Schemas.Add(oSchema)

        End Sub

#End Region
#Region " Public Shared Methods "

        ''' -----------------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Returns the PropertyDescriptors for this class
        ''' </summary>
        ''' -----------------------------------------------------------------------------------------------------------
        Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            'Get the type for the item class
            Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGoalHouseholdMemberView))

            'Use reflection to see if the class has a property descriptor routine
            Dim oMI As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)

            'If no property descriptor routine, return the default
            If oMI Is Nothing Then
                ' Used when the item type has no public static PropertyDescriptors routine of its
                ' own. Because the search used FlattenHierarchy, a routine inherited from a base
                ' class would also have been found. The fallback gives the public properties of
                ' the concrete item type, so binding still sees the item's columns.
                Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                'Call the item class PropertyDescriptors routine
                Return CType(oMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
