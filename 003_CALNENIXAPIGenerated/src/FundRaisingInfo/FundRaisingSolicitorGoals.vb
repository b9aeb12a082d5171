' Defines a collection of fundraising solicitor goal records backed by the FND_SOLICITOR_GOAL
' table. InitializeClass ties the collection to its list and item interfaces and asks [Global].App
' for the concrete types behind them. InitializeSchema then builds one schema with every column,
' its limits and defaults, and three zero-or-one links to fund, appeal and campaign records that
' share the goal's organization, unit and code. The typed members forward to
' BusinessObjectCollection and cast their results to IFundRaisingSolicitorGoal. Filling by id
' rewrites the shared Filter before loading, and the shared PropertyDescriptors function gives
' design-time binding the item's property list.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
''' <summary>
''' Fundraising Solicitor Goal collection class 
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Fundraising Solicitor Goal objects")> _
Public Class FundRaisingSolicitorGoals
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals

#Region " Constructors "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()

        ' Passes straight to the base with no name or organization context; InitializeClass
        ' supplies the default collection name when Name is still empty.
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Constructor with organization and organization unit ids
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        ' Hands the organization and unit ids to the base; the schema below marks OrganizationId
        ' and OrganizationUnitId as required and read-only on update.
        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Constructor given name and parent object
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        ' If the base stores this name before InitializeClass runs, it survives, because
        ' InitializeClass only substitutes FundRaisingSolicitorGoals for an empty name.
        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Constructor given serialization information
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        ' Lets the runtime rebuild the collection from a serialization stream, as the Serializable
        ' attribute allows; all state restoration is left to the base.
        MyBase.New(info, context)

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Initialize class
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' An empty string counts as no name supplied, so only then is the default name written; a
        ' name already set is kept unchanged.
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingSolicitorGoals"
        End If

        ' Records which API namespace the collection belongs to, using the FundRaisingInfo value
        ' of NamespaceEnum.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

        ' Set the list and item interface and type
        Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals)
        ' The list implementation is not named directly; [Global].App maps the interface to a
        ' concrete type, so the mapping must be available when this runs.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

        Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal)
        ' The item type is resolved the same way; DirectCast in Item, AddNew and CreateNew throws
        ' InvalidCastException for any object that does not implement IFundRaisingSolicitorGoal.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Indexer for the collection
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingSolicitorGoal Implements IFundRaisingSolicitorGoals.Item

        Get

            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return goals while -1 or 3 return Nothing. And evaluates both comparisons,
            ' which has no side effects here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' MyBase.Item is needed because this property shadows the base indexer; calling
                ' Me.Item(nIndex) here would call this property again and recurse.
                Return DirectCast(MyBase.Item(nIndex), IFundRaisingSolicitorGoal)
            Else
                Return Nothing
            End If

        End Get

    End Property

    ''' <summary>
    ''' Filling the collection based on a FundRaisingSolicitorGoalId
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingSolicitorGoalId As Long) Implements IFundRaisingSolicitorGoals.Fill

        ' Reset clears earlier criteria first, so the load is limited to this one id and not
        ' combined with a filter left from a previous Fill.
        Filter.Reset()
        ' The filter takes the id as text: Fill(42) adds FundRaisingSolicitorGoalId with the value
        ' "42".
        Filter.Add("FundRaisingSolicitorGoalId", CStr(FundRaisingSolicitorGoalId))
        ' The parameterless Fill from the base performs the load with the Filter prepared above;
        ' this overload itself returns nothing to the caller.
        Fill()

    End Sub

    ''' <summary>
    ''' Add a Fundraising Solicitor Goal object to the collection
    ''' </summary>
    ''' <returns>number of items in the collection</returns>
    ''' <remarks>Fundraising Solicitor Goal object to be added to collection</remarks>
    Overloads Function Add(ByVal Item As IFundRaisingSolicitorGoal) As Integer Implements IFundRaisingSolicitorGoals.Add

        ' The base performs the actual insertion; this overload only restricts the argument to the
        ' goal interface.
        MyBase.Add(Item)
        ' Returns Count - 1, which is the new item's zero-based position when the base appends at
        ' the end: a collection of 3 goals grows to 4 and this returns 3.
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Add and return an empty Fundraising Solicitor Goal object
    ''' </summary>
    ''' <returns> object that was added</returns>
    Public Shadows Function AddNew() As IFundRaisingSolicitorGoal Implements IFundRaisingSolicitorGoals.AddNew

        ' The base AddNew creates and inserts the item; this shadow only narrows the return type
        ' to the goal interface.
        Return DirectCast(MyBase.AddNew(), IFundRaisingSolicitorGoal)

    End Function

    ''' <summary>
    ''' Create a new empty Fundraising Solicitor Goal object
    ''' </summary>
    Public Shadows Function CreateNew() As IFundRaisingSolicitorGoal Implements IFundRaisingSolicitorGoals.CreateNew

        ' BaseCreateNew is used rather than AddNew, and nothing here adds the object to the
        ' collection; a caller who wants it listed must pass it to Add.
        Dim Item As IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set before the object is returned, so the caller receives it already marked
        ' as new.
        Item.IsNewObjectFlag = True

        Return DirectCast(Item, IFundRaisingSolicitorGoal)

    End Function

    ''' <summary>
    ''' Remove a Fundraising Solicitor Goal object from the collection
    ''' </summary>
    ''' <param name="Item">object to be removed from the collection</param>
    Overloads Sub Remove(ByVal Item As IFundRaisingSolicitorGoal) Implements IFundRaisingSolicitorGoals.Remove

        ' Typed wrapper over the base Remove, so this interface member accepts only goal objects.
        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Initialize the property schema collection
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' One Schema instance describes the whole goal row; it is filled with property definitions
        ' below and registered in Schemas only at the end.
        Dim oSchema As ISchema = New Schema
        ' Reads _ListInterface, which InitializeClass sets, so InitializeClass must have run first
        ' or this line throws NullReferenceException.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Fundraising Solicitor Goal"
        ' Every ColumnName set below refers to a column of this table, and the schema declares it
        ' as a table rather than another database object.
        oSchema.TableName = "FND_SOLICITOR_GOAL"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Define schema property info
        Dim fundRaisingSolicitorGoalId As LongValuePropertyInfo
        Dim solicitorMasterCustomer As StringValuePropertyInfo
        Dim solicitorSubCustomer As IntegerValuePropertyInfo
        Dim beginDate As DateValuePropertyInfo
        Dim goalBeginDate As DateValuePropertyInfo
        Dim goalEndDate As DateValuePropertyInfo
        Dim activeFlag As BooleanValuePropertyInfo
        Dim fiscalYear As StringValuePropertyInfo
        Dim fund As StringValuePropertyInfo
        Dim appeal As StringValuePropertyInfo
        Dim campaign As StringValuePropertyInfo
        Dim goalAmount As DecimalValuePropertyInfo
        Dim comments As StringValuePropertyInfo
        Dim addedBy As StringValuePropertyInfo
        Dim addedOn As DateValuePropertyInfo
        Dim changedBy As StringValuePropertyInfo
        Dim changedOn As DateValuePropertyInfo
        Dim concurrencyId As LongValuePropertyInfo
        Dim organizationId As StringValuePropertyInfo
        Dim organizationUnitId As StringValuePropertyInfo
        Dim actualDonationAmount As DecimalValuePropertyInfo
        Dim expectedDonationTypeCode As CodePropertyInfo
        Dim fundInfo As ListPropertyInfo
        Dim appealInfo As ListPropertyInfo
        Dim campaignInfo As ListPropertyInfo

        '#####  Primary Key and Identifiers  #####

        fundRaisingSolicitorGoalId = New LongValuePropertyInfo()
        With fundRaisingSolicitorGoalId
            .Name = "FundRaisingSolicitorGoalId"
            .ColumnName = "FND_SOLICITOR_GOAL_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fundraising Solicitor Goal Id"
            .Description = "This value property displays the fundraising solicitor's goal ID."
            .IsValueType = True
            ' Auto-numbered and read-only on update; KeyPosition 1 makes it the first key column,
            ' and it is the only property in this schema given a key position.
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' The range is plus or minus twelve nines (999,999,999,999), well inside the limits of
            ' Long; ConcurrencyId uses the same range.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.PropertyInfoList.Add(fundRaisingSolicitorGoalId)

        ''' *************************************************************************
        ''' Solicitor ID information
        ''' *************************************************************************

        solicitorMasterCustomer = New StringValuePropertyInfo()
        With solicitorMasterCustomer

            .Name = "SolicitorMasterCustomer"
            .ColumnName = "SOLICITOR_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Master Customer"
            .Description = "This value property displays the solicitor's customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' The maximum length comes from runtime parameters rather than a constant, so the
            ' allowed customer-id length follows application settings as read when the schema is
            ' built.
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            ' Values are configured to be upper-cased and left-padded with zeros and no prefix; if
            ' padding fills to MaxLength, a length of 8 would turn 123 into 00000123.
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"

        End With
        oSchema.PropertyInfoList.Add(solicitorMasterCustomer)

        solicitorSubCustomer = New IntegerValuePropertyInfo()
        With solicitorSubCustomer

            .Name = "SolicitorSubCustomer"
            .ColumnName = "SOLICITOR_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Solicitor Sub Customer"
            .Description = "This value property displays the solicitor's subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' Defaults to 0 within -999 to 999, so a solicitor with no sub id still holds a value
            ' inside the allowed range.
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"

        End With
        oSchema.PropertyInfoList.Add(solicitorSubCustomer)

        ''' *************************************************************************
        ''' Begin Date information
        ''' *************************************************************************

        beginDate = New DateValuePropertyInfo()
        With beginDate

            .Name = "BeginDate"
            .ColumnName = "BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Begin Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            ' Required but given no default, unlike GoalBeginDate, so the caller has to supply a
            ' begin date.
            .IsRequired = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"

        End With
        oSchema.PropertyInfoList.Add(beginDate)

        ''' *************************************************************************
        ''' Goal Begin Date information
        ''' *************************************************************************

        goalBeginDate = New DateValuePropertyInfo()
        With goalBeginDate

            .Name = "GoalBeginDate"
            .ColumnName = "GOAL_BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Goal Begin Date"
            .Description = "This value property displays the Goal begin date."
            .IsValueType = True
            ' The default is the date part of the server time, captured when this schema is built
            ' rather than when each goal is created.
            .DefaultValue = [Global].App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"

        End With
        oSchema.PropertyInfoList.Add(goalBeginDate)

        ''' *************************************************************************
        ''' Goal End Date information
        ''' *************************************************************************

        goalEndDate = New DateValuePropertyInfo()
        With goalEndDate

            .Name = "GoalEndDate"
            .ColumnName = "GOAL_END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Goal End Date"
            .Description = "This value property displays the Goal end date."
            ' Neither required nor defaulted, so a goal's end date may be left empty.
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        oSchema.PropertyInfoList.Add(goalEndDate)

        ''' *************************************************************************
        ''' Active Flag information
        ''' *************************************************************************

        activeFlag = New BooleanValuePropertyInfo()
        With activeFlag

            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Active Flag"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' New goals start active unless the caller sets the flag to False.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "YES_NO"

        End With
        oSchema.PropertyInfoList.Add(activeFlag)

        ''' *************************************************************************
        ''' Fiscal Year information
        ''' *************************************************************************

        fiscalYear = New StringValuePropertyInfo()
        With fiscalYear
            .Name = "FiscalYear"
            .ColumnName = "FISCAL_YEAR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fiscal Year"
            .Description = "This value property displays the fiscal year."
            .IsValueType = True
            .IsRequired = True
            ' MinLength and MaxLength are both 4, so the fiscal year must be exactly four
            ' characters; a three- or five-character value falls outside the range.
            .MinLength = 4
            .MaxLength = 4
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "varchar"
            ' In this schema only the fiscal year is flagged for advanced search.
            .IsAvailableforAdvancedSearch = True
        End With
        oSchema.PropertyInfoList.Add(fiscalYear)

        ''' *************************************************************************
        ''' Fund information
        ''' *************************************************************************

        fund = New StringValuePropertyInfo()
        With fund

            .Name = "Fund"
            .ColumnName = "FUND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Fund"
            .Description = "This value property displays the name of the fund."
            .IsValueType = True
            ' Fund, Appeal and Campaign share a 24-character limit and upper-case rule, and their
            ' property names are the matching keys of the FundInfo, AppealInfo and CampaignInfo
            ' lists, so renaming one breaks its relationship.
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "FUND_CODE"

        End With
        oSchema.PropertyInfoList.Add(fund)

        ''' *************************************************************************
        ''' Appeal information
        ''' *************************************************************************

        appeal = New StringValuePropertyInfo()
        With appeal

            .Name = "Appeal"
            .ColumnName = "APPEAL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Appeal"
            .Description = "This value property displays the appeal."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "APPEAL_CODE"

        End With
        oSchema.PropertyInfoList.Add(appeal)

        ''' *************************************************************************
        ''' Campaign information
        ''' *************************************************************************

        campaign = New StringValuePropertyInfo()
        With campaign

            .Name = "Campaign"
            .ColumnName = "CAMPAIGN"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Campaign"
            .Description = "This value property displays the campaign."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CAMPAIGN_CODE"

        End With
        oSchema.PropertyInfoList.Add(campaign)

        ''' *************************************************************************
        ''' Goal Amount information
        ''' *************************************************************************

        goalAmount = New DecimalValuePropertyInfo()
        With goalAmount

            .Name = "GoalAmount"
            .ColumnName = "GOAL_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Goal Amount"
            .Description = "This value property displays the goal amount to be raised."
            .IsValueType = True
            .IsRequired = True
            ' Defaults to 0 and must stay between 0 and 9999999999999.99, which is thirteen
            ' integer digits plus two decimals; negatives fall below MinValue.
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "AMOUNT"

        End With
        oSchema.PropertyInfoList.Add(goalAmount)

        ''' *************************************************************************
        ''' Comments information
        ''' *************************************************************************

        comments = New StringValuePropertyInfo()
        With comments

            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            ' Longest text column here at 2000 characters, and neither required nor read-only.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "COMMENTS_LONG"

        End With
        oSchema.PropertyInfoList.Add(comments)

        '####  Added By/On, Changed By/On and Concurrency ID   ####

        addedBy = New StringValuePropertyInfo()
        With addedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a row
            ' never modified can leave the changed fields empty.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        oSchema.PropertyInfoList.Add(addedBy)

        addedOn = New DateValuePropertyInfo()
        With addedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today reads the local clock of the machine building the schema, whereas
            ' GoalBeginDate takes its default from [Global].App.ServerDateTime.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        oSchema.PropertyInfoList.Add(addedOn)

        changedBy = New StringValuePropertyInfo()
        With changedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        oSchema.PropertyInfoList.Add(changedBy)

        changedOn = New DateValuePropertyInfo()
        With changedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        oSchema.PropertyInfoList.Add(changedOn)

        concurrencyId = New LongValuePropertyInfo()
        With concurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' Required with a default of 0, so a brand-new goal always has a concurrency value to
            ' start from.
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.PropertyInfoList.Add(concurrencyId)

        ''' *************************************************************************
        ''' Organization Id information
        ''' *************************************************************************

        organizationId = New StringValuePropertyInfo()
        With organizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization ID"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Fixed once a row exists; together with OrganizationUnitId it is the first two
            ' matching pairs of each relationship below.
            .IsReadOnly.OnUpdate = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "ORG"
        End With
        oSchema.PropertyInfoList.Add(organizationId)

        ''' *************************************************************************
        ''' Organization Unit Id information
        ''' *************************************************************************

        organizationUnitId = New StringValuePropertyInfo()
        With organizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit ID"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "ORG"
        End With
        oSchema.PropertyInfoList.Add(organizationUnitId)

        ''' *************************************************************************
        ''' Actual Donation Amount information
        ''' *************************************************************************

        actualDonationAmount = New DecimalValuePropertyInfo()
        With actualDonationAmount

            .Name = "ActualDonationAmount"
            .ColumnName = "ACTUAL_DONATION_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Actual Giving Amount"
            .Description = "This value property displays the acutal amount donated."
            .IsValueType = True
            ' Read-only on both insert and update, so under these flags the amount only arrives
            ' with loaded data and is not taken from values set by callers.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "AMOUNT"

        End With
        oSchema.PropertyInfoList.Add(actualDonationAmount)

        '####  Expected Donation Type  ####

        expectedDonationTypeCode = New CodePropertyInfo()
        With expectedDonationTypeCode
            .Name = "ExpectedDonationTypeCode"
            .ColumnName = "EXPECTED_DONATION_TYPE_CODE"
            .IsValueType = True
            ' A code property whose type is AppCode rather than String; the two parameters below
            ' choose its allowed values by SubSystem FND and Type PRODUCT_TYPE.
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Expected Donation Type"
            .Description = "This code property displays the expected donation prodcut type  "
            .AccessModifier = AccessModifiers.Read
            .Parameters.Add(New CodeParameter("SubSystem", "FND", False))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
        End With
        oSchema.PropertyInfoList.Add(expectedDonationTypeCode)

        '####  Relationship Lists  ####
        fundInfo = New ListPropertyInfo()
        With fundInfo
            .Name = "FundInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays information about the fund."
            .IsValueType = False
            ' Zero-or-one link: a goal may have no matching fund, and at most one is expected.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' A fund matches only when OrganizationId, OrganizationUnitId and Fund all equal the
            ' goal's values; a goal with Fund ABC links to the ABC fund of the same organization
            ' and unit, not to one elsewhere.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Read
        End With
        oSchema.PropertyInfoList.Add(fundInfo)

        appealInfo = New ListPropertyInfo()
        With appealInfo
            .Name = "AppealInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This value property displays information about the appeal object."
            .IsValueType = False
            ' Same zero-or-one pattern as FundInfo, matching appeal records on organization, unit
            ' and the Appeal code.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Read
        End With
        oSchema.PropertyInfoList.Add(appealInfo)

        campaignInfo = New ListPropertyInfo()
        With campaignInfo
            .Name = "CampaignInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This value property displays information about the campaign."
            .IsValueType = False
            ' Same zero-or-one pattern again, matching campaign records on organization, unit and
            ' the Campaign code.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
            .AccessModifier = AccessModifiers.Read
        End With
        oSchema.PropertyInfoList.Add(campaignInfo)

        ' Added last so the schema is registered only after every property, including the three
        ' relationship lists, is in place.
        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Define property descriptors to allow design binding
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
        Dim itemType As Type, m As System.Reflection.MethodInfo

        ' Shared, so it needs no collection instance; the item implementation is resolved through
        ' [Global].App at call time and follows the current interface mapping.
        itemType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal))
        ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of
        ' the item type be found as well as one on the type itself.
        m = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' Without such a method, standard component-model reflection over the item type
            ' supplies the descriptors.
            descriptors = System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            ' Invoked with Nothing as target because the method is shared, and with no arguments;
            ' a result that is not a PropertyDescriptorCollection makes DirectCast throw.
            descriptors = DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
        Return descriptors

    End Function

#End Region

End Class
End Namespace
