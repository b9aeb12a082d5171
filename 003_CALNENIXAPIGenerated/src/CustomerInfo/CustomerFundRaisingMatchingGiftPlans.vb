' Holds a typed list of customer fundraising matching gift plan business objects on top of
' BusinessObjectCollection, exposing each entry through the ICustomerFundRaisingMatchingGiftPlan
' interface. InitializeClass records the collection's name, namespace and list and item
' interfaces, and resolves the concrete types through App.GetAPITypeForInterface. InitializeSchema
' then builds one schema that maps item properties to columns of CUS_FND_MATCHING_GIFT_PLAN,
' declares related fund, campaign, appeal and customer lists, and adds properties that have no
' column. InitializeSchema reads _ListInterface, so it depends on InitializeClass having run
' first. Fill, Add, AddNew, CreateNew and Remove cast between the typed interface and
' IBusinessObject and hand the work to the base collection.
Option Explicit On

#Region " Imports Statements "

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

#End Region

Namespace CustomerInfo

    ''' <summary>
    ''' The class is marked Serializable so instances can be serialized, and ListBindable and
    ''' Bindable let designers and data-binding controls treat it as a bindable list; Description
    ''' supplies the text shown for it in such tools.
    ''' </summary>
    <Serializable(),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Bindable(True),
     System.ComponentModel.Description("A collection of Customer Fundraising Matching Gift Plan objects")>
    Public Class CustomerFundRaisingMatchingGiftPlans
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans

        ''' <summary>
        ''' Builds an empty collection with whatever defaults the base constructor sets; the name is
        ''' only filled in later by InitializeClass when it is still empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit straight to the base collection; this
        ''' class keeps no copy of them.
        ''' </summary>
        Public Sub New(ByVal OrgId As System.String, ByVal OrgUnitId As System.String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes a name and a parent business object to the base; a non-empty name given here is
        ''' kept, because InitializeClass only assigns its default when Name has length 0.
        ''' </summary>
        Public Sub New(ByVal Name As System.String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, which the runtime looks for when an instance marked
        ''' Serializable with custom serialization is rebuilt; it forwards info and context
        ''' unchanged to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " InitializeClass "

        ''' <summary>
        ''' Sets the identity data the base collection and InitializeSchema rely on: the collection
        ''' name, its namespace, and the list and item types. The two Get calls turn each interface
        ''' into whatever concrete API type App maps it to, so the types used for this list and its
        ''' items come from App rather than being fixed here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when no name is set, so a name passed through the
            ' (Name, ParentObject) constructor survives; for example, a name of "Plans" stays
            ' "Plans", while an empty name becomes "CustomerFundRaisingMatchingGiftPlans".
            If Name.Length = 0 Then Name = "CustomerFundRaisingMatchingGiftPlans"
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            ' _ListInterface must be set before InitializeSchema runs, because the schema takes
            ' its Name from _ListInterface.FullName, and a reference still set to Nothing would
            ' throw there.
            _ListInterface = GetType(ICustomerFundRaisingMatchingGiftPlans)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' _ItemInterface and _ItemType describe the element type; the shared
            ' PropertyDescriptors below resolves the same item interface on its own instead of
            ' reading these fields, because a shared method has no instance.
            _ItemInterface = GetType(ICustomerFundRaisingMatchingGiftPlan)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing, so callers must
        ''' check the result for Nothing. For example, with three items, Item(2) returns the last
        ''' one while Item(3) and Item(-1) both return Nothing. A stored element that does not
        ''' implement the item interface makes DirectCast throw InvalidCastException.
        ''' </summary>
        ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerFundRaisingMatchingGiftPlan Implements ICustomerFundRaisingMatchingGiftPlans.Item

            Get

                ' VB's And is not short-circuiting, so both bounds are always evaluated; that
                ' causes no harm here because each side is only an integer comparison.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(Me.Items(nIndex), ICustomerFundRaisingMatchingGiftPlan)
                Else
                    Return Nothing
                End If

            End Get

        End Property

#End Region

#Region " Fill "

        ''' <summary>
        ''' Loads the plans matching a single id by rebuilding the filter and then calling the
        ''' parameterless base Fill. The id is sent as text through CStr, so 42 becomes "42" under
        ''' the property name CustomerFundRaisingMatchingGiftPlanId, which is the key property
        ''' declared in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerFundRaisingMatchingGiftPlanId As Long) Implements ICustomerFundRaisingMatchingGiftPlans.Fill
            ' Reset comes before Add so the filter holds only the id criterion that follows;
            ' criteria left from an earlier load are not combined with it.
            Filter.Reset()
            Filter.Add("CustomerFundRaisingMatchingGiftPlanId", CStr(CustomerFundRaisingMatchingGiftPlanId))
            ' This parameterless Fill is the base collection's loader; it consumes the Filter just
            ' built, so those two lines must stay before this call.
            Fill()
        End Sub

#End Region

#Region " Create/Destroy Methods "

        ''' <summary>
        ''' Appends through the base Add and reports the new item's index as Count - 1 read after
        ''' the add. For example, with two items already present the call returns 2. DirectCast
        ''' throws InvalidCastException when the argument does not also implement IBusinessObject; a
        ''' Nothing argument passes the cast as Nothing.
        ''' </summary>
        Public Function Add(ByVal Item As ICustomerFundRaisingMatchingGiftPlan) As Integer Implements ICustomerFundRaisingMatchingGiftPlans.Add

            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Count - 1

        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and only narrows the result to the item interface;
        ''' an object that does not implement ICustomerFundRaisingMatchingGiftPlan makes DirectCast
        ''' throw InvalidCastException.
        ''' </summary>
        Public Function AddNew() As ICustomerFundRaisingMatchingGiftPlan Implements ICustomerFundRaisingMatchingGiftPlans.AddNew

            Return DirectCast(MyBase.AddNew, ICustomerFundRaisingMatchingGiftPlan)

        End Function

        ''' <summary>
        ''' Builds an object through BaseCreateNew and then sets IsNewObjectFlag explicitly before
        ''' returning it typed.
        ''' </summary>
        Public Function CreateNew() As ICustomerFundRaisingMatchingGiftPlan Implements ICustomerFundRaisingMatchingGiftPlans.CreateNew

            Dim crPlan As IBusinessObject = BaseCreateNew()
            ' The flag is set on the IBusinessObject reference before the cast, so it is already
            ' marked new by the time any caller sees it through the typed interface.
            crPlan.IsNewObjectFlag = True
            Return DirectCast(crPlan, ICustomerFundRaisingMatchingGiftPlan)

        End Function

        ''' <summary>
        ''' Casts the typed item back to IBusinessObject and lets the base collection remove it; the
        ''' cast throws InvalidCastException for an object that does not implement IBusinessObject.
        ''' </summary>
        Public Sub Remove(ByVal Item As ICustomerFundRaisingMatchingGiftPlan) Implements ICustomerFundRaisingMatchingGiftPlans.Remove

            MyBase.Remove(DirectCast(Item, IBusinessObject))

        End Sub

#End Region

        ''' <summary>
        ''' Describes every property of a plan item in one schema and registers it through
        ''' Schemas.Add at the end. Properties that have a ColumnName map to columns of
        ''' CUS_FND_MATCHING_GIFT_PLAN; the list properties instead declare relationships to other
        ''' collections, and the properties from PerGiftLimitDescription onward have no column and
        ''' are described as transient. Each property is built in a With block and then added, so
        ''' the list order follows the order of the code.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim stMatchingGiftPlanSchema As ISchema = New Schema

            ' The schema is bound to one database table, named here, and DatabaseObjectType marks
            ' it as a table.
            With stMatchingGiftPlanSchema

                ' Uses the list interface's full type name as the schema name, which is why
                ' InitializeClass must already have set _ListInterface.
                .Name = _ListInterface.FullName
                .ItemCaption = "Customer Fundraising Matching Gift Plan"
                .TableName = "CUS_FND_MATCHING_GIFT_PLAN"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table

            End With

            ' The same schema object is treated as an IPropertyInfoList, so each .Add inside this
            ' block appends a property definition to the schema.
            With DirectCast(stMatchingGiftPlanSchema, IPropertyInfoList)

                ' The key of the item: it is auto-numbered, required, read-only on update and
                ' placed at KeyPosition 1, and it accepts 0 to 999999999999. The Fill(id) overload
                ' filters on this property's Name.
                Dim pnCusFndMatchingGiftPlanId As LongValuePropertyInfo = New LongValuePropertyInfo()

                With pnCusFndMatchingGiftPlanId
                    .Name = "CustomerFundRaisingMatchingGiftPlanId"
                    .ColumnName = "CUS_FND_MATCHING_GIFT_PLAN_ID"
                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Customer Fundraising Matching Gift Plan Id"
                    .Description = "This value property displays the matching gift plan ID."
                    .IsValueType = True
                    .IsAutoNumbered = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "NUMERIC_ID"
                    .IsAvailableforAdvancedSearch = True
                End With

                .Add(pnCusFndMatchingGiftPlanId)

                ' Organization id is limited to 8 characters and capitalized to upper case; it is
                ' read-only on update and is one of the match keys in the FundInfo, CampaignInfo
                ' and AppealInfo relationships below.
                Dim pnOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnOrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Organization Id"
                    .Description = "This value property displays the organization's ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "ORG"
                End With
                .Add(pnOrganizationId)

                ' Organization unit id follows the same rules as OrganizationId: up to 8
                ' characters, upper case, read-only on update, and used as a match key in the
                ' fund, campaign and appeal relationships.
                Dim pnOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnOrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the organizational unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "ORG"
                End With
                .Add(pnOrganizationUnitId)

                ' The maximum length is read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built. The
                ' property is configured for left padding with the character "0" and no prefix,
                ' and MasterCustomerId and SubCustomerId together link the plan to its customer in
                ' CustomerFundRaisingMatchingGiftPlanCustomerInfo.
                Dim pnMasterCustomerId As New StringValuePropertyInfo
                With pnMasterCustomerId
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Master Customer Id"
                    .Description = "This value property displays the master customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = String.Empty
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(pnMasterCustomerId)

                ' Sub customer id defaults to 0 and accepts -999 to 999; it is required and cannot
                ' change on update.
                Dim pnSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
                With pnSubCustomerId
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Sub Customer Id"
                    .Description = "This value property displays the sub customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(pnSubCustomerId)

                ' The default is App.ServerDateTime.Date, the server's date with the time removed,
                ' taken once when this schema is built rather than when each item is created.
                Dim pnBeginDate As DateValuePropertyInfo = New DateValuePropertyInfo()
                With pnBeginDate
                    .Name = "BeginDate"
                    .ColumnName = "BEGIN_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Begin Date"
                    .Description = "This value property displays the begine date."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = App.ServerDateTime.Date
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(pnBeginDate)

                ' End date is neither required nor given a default, so a plan can exist without
                ' one.
                Dim pnEndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
                With pnEndDate
                    .Name = "EndDate"
                    .ColumnName = "END_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "End Date"
                    .Description = "This value property displays the end date."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(pnEndDate)

                ' The per-gift match ceiling defaults to 0, is required, and accepts 0 to
                ' 9999999999999.99, the same range as the other non-negative AMOUNT fields.
                Dim pnPerGiftMatchUpToAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnPerGiftMatchUpToAmount
                    .Name = "PerGiftMatchUpToAmount"
                    .ColumnName = "PER_GIFT_MATCH_UP_TO_AMOUNT"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Employee Gift(s) Will be Matched Up to"
                    .Description = "This value property displays the amount of a gift the company is willing to match."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "AMOUNT"
                End With
                .Add(pnPerGiftMatchUpToAmount)

                ' The matching percentage is bounded from 0 to 100 and defaults to 0.
                Dim pnPerGiftMatchingPct As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnPerGiftMatchingPct
                    .Name = "PerGiftMatchingPct"
                    .ColumnName = "PER_GIFT_MATCHING_PCT"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Per-Gift Matching Percent"
                    .Description = "This value property displays the percentage of a gift the company is willing to match."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0D
                    .MaxValue = 100D
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "PERCENTAGE"
                End With
                .Add(pnPerGiftMatchingPct)

                ' Unlike the other AMOUNT properties in this schema, PlanLimitAmount accepts
                ' negative values down to -9999999999999.99.
                Dim pnPlanLimitAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnPlanLimitAmount
                    .Name = "PlanLimitAmount"
                    .ColumnName = "PLAN_LIMIT_AMOUNT"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Plan Limit Amount"
                    .Description = "This value property displays the total amount a company is willing to donate."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "AMOUNT"
                End With
                .Add(pnPlanLimitAmount)

                ' Fund code is up to 24 characters and upper case; with OrganizationId and
                ' OrganizationUnitId it is the match key for the FundInfo relationship.
                Dim pnFund As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnFund
                    .Name = "Fund"
                    .ColumnName = "FUND"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Fund"
                    .Description = "This value property displays the fund's name."
                    .IsValueType = True
                    .MaxLength = 24
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "FUND_CODE"
                End With
                .Add(pnFund)

                ' Appeal code is up to 24 characters and upper case; it is the third match key in
                ' the AppealInfo relationship.
                Dim pnAppeal As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnAppeal
                    .Name = "Appeal"
                    .ColumnName = "APPEAL"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Appeal"
                    .Description = "This value property displays the appeal's name."
                    .IsValueType = True
                    .MaxLength = 24
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "APPEAL_CODE"
                End With
                .Add(pnAppeal)

                ' Campaign code is up to 24 characters and upper case; it is the third match key
                ' in the CampaignInfo relationship.
                Dim pnCampaign As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnCampaign
                    .Name = "Campaign"
                    .ColumnName = "CAMPAIGN"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Campaign"
                    .Description = "This value property displays the campaign's name."
                    .IsValueType = True
                    .MaxLength = 24
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "CAMPAIGN_CODE"
                End With
                .Add(pnCampaign)

                ' No Capitalization rule is set here, unlike the code fields above; the only limit
                ' is a length of 80.
                Dim pnAcknowledgementName As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnAcknowledgementName
                    .Name = "AcknowledgementName"
                    .ColumnName = "ACKNOWLEDGEMENT_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Acknowledgement Name"
                    .Description = "This value property displays the acknowledgement name."
                    .IsValueType = True
                    .MaxLength = 80
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "FULL_NAME"
                End With
                .Add(pnAcknowledgementName)

                ' Free-text description of up to 255 characters with no capitalization rule.
                Dim pnInTributeToDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnInTributeToDescription
                    .Name = "InTributeToDescription"
                    .ColumnName = "IN_TRIBUTE_TO_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "In Tribute To Description"
                    .Description = "This value property displays the description of an 'In Tribute To'  fundraising activity."
                    .IsValueType = True
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "LONG_DESCRIPTION"
                End With
                .Add(pnInTributeToDescription)

                ' Uses the same length source, upper-casing and "0" left-padding settings as
                ' MasterCustomerId. With InTributeToSubCustomer it links to a second customer
                ' through InTributeToCustomerInfo.
                Dim pnInTributeToMasterCustomer As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnInTributeToMasterCustomer
                    .Name = "InTributeToMasterCustomer"
                    .ColumnName = "IN_TRIBUTE_TO_MAST_CUST"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "In Tribute To Master Customer"
                    .Description = "This value property displays the master customer ID of the person who set up the 'In Tribute To' fundraising activity."
                    .IsValueType = True
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = String.Empty
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(pnInTributeToMasterCustomer)

                ' Required and limited to -999 to 999 like SubCustomerId, but unlike SubCustomerId
                ' no DefaultValue is set here.
                Dim pnInTributeToSubCustomer As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
                With pnInTributeToSubCustomer
                    .Name = "InTributeToSubCustomer"
                    .ColumnName = "IN_TRIBUTE_TO_SUB_CUST"
                    .Type = GetType(System.Int32)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "In Tribute To Sub Customer"
                    .Description = "This vlaue property displays the subcustomer ID of the person who set up the 'In Tribute To' fundraising activity."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(pnInTributeToSubCustomer)

                ' Comments are optional text of up to 255 characters with no capitalization rule.
                Dim pnComments As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnComments
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Comments"
                    .Description = "This value property displays any comments."
                    .IsValueType = True
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "COMMENTS_MEDIUM"
                End With
                .Add(pnComments)

                ' The count of matched donations is stored as Int64, defaults to 0 and accepts 0
                ' to 9999999999; that upper bound is above Int32's range, so the CLng conversions
                ' and the Long type are needed.
                Dim pnTotalMatchedDonationsQuantity As LongValuePropertyInfo = New LongValuePropertyInfo()
                With pnTotalMatchedDonationsQuantity
                    .Name = "TotalMatchedDonationsQuantity"
                    .ColumnName = "TOTAL_MATCHED_DONATIONS_QTY"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Total Matched Donations Quantity"
                    .Description = "This value property displays the total numerical amount of matched donations received."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = CLng(0)
                    .MaxValue = CLng(9999999999)
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "QUANTITY"
                End With
                .Add(pnTotalMatchedDonationsQuantity)

                ' The running total of matched amounts is required, defaults to 0 and accepts 0 to
                ' 9999999999999.99.
                Dim pnTotalGiftMatchedAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnTotalGiftMatchedAmount
                    .Name = "TotalGiftMatchedAmount"
                    .ColumnName = "TOTAL_GIFT_MATCHED_AMOUNT"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Total Gift Matched Amount"
                    .Description = "This value property displays the total dollar amount of matched donations received."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "AMOUNT"
                End With
                .Add(pnTotalGiftMatchedAmount)

                ' The running total of donations has the same required flag, default and range as
                ' TotalGiftMatchedAmount.
                Dim pnTotalDonationAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnTotalDonationAmount
                    .Name = "TotalDonationAmount"
                    .ColumnName = "TOTAL_DONATION_AMOUNT"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Total Donation Amount"
                    .Description = "This value property displays the total dollar amount received for a fundraising activity."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = 0D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "AMOUNT"
                End With
                .Add(pnTotalDonationAmount)

                ' Optional date with no default; it is kept in its own column, separate from the
                ' ChangedOn audit column.
                Dim pnFND720LastUpdateDate As New DateValuePropertyInfo
                With pnFND720LastUpdateDate
                    .Name = "FND720LastUpdateDate"
                    .ColumnName = "FND720_LAST_UPDATE_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "FND720 Last Update Date"
                    .Description = "This value property displays the last date the FND720 batch process was updated."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(pnFND720LastUpdateDate)

                ' Optional date with no default; it stays empty until a value is stored.
                Dim pnPlanLimitReachedDate As New DateValuePropertyInfo
                With pnPlanLimitReachedDate
                    .Name = "PlanLimitReachedDate"
                    .ColumnName = "PLAN_LIMIT_REACHED_DATE"
                    .Type = GetType(Date)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Plan Limit Reached Date"
                    .Description = "This value property displays the date the plan limit was reached."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(pnPlanLimitReachedDate)

                ' Audit fields follow. AddedBy is required, limited to 20 characters and upper
                ' case, and is stored in the ADDOPER column.
                Dim piAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
                With piAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created this record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                .Add(piAddedBy)

                ' The default is Date.Today.Date, taken from the local machine's clock when the
                ' schema is built. BeginDate above takes its default from App.ServerDateTime
                ' instead.
                Dim piAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
                With piAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = Date.Today.Date
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(piAddedOn)

                ' ChangedBy has the same 20-character, upper-case rules as AddedBy but is not
                ' required, so a record that was never modified can leave it empty.
                Dim piChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
                With piChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                .Add(piChangedBy)

                ' Optional modification date with no default, stored in MODDATE.
                Dim piChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
                With piChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                .Add(piChangedOn)

                ' Required concurrency value stored as Int64, defaulting to 0 and bounded at plus
                ' or minus 999999999999.
                Dim piConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
                With piConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    .DefaultValue = 0
                    .MinValue = CLng(-999999999999)
                    .MaxValue = CLng(999999999999)
                    .AccessModifier = AccessModifiers.ReadOnly
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(piConcurrencyId)

                ' Code properties hold an AppCode instead of a plain value. The Type and Subsystem
                ' parameters, MATCHING_GIFT_PLAN_TYPE and FND, select which code list the value
                ' comes from. This code is required.
                Dim pnMatchingGiftPlanTypeCode As CodePropertyInfo = New CodePropertyInfo()
                With pnMatchingGiftPlanTypeCode
                    .Name = "MatchingGiftPlanTypeCode"
                    .ColumnName = "MATCHING_GIFT_PLAN_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(API.Core.AppCode)
                    .Caption = "Matching Gift Plan Type"
                    .Description = "This code property displays the Matching Gift Plan Type code."
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .Parameters.Add(New CodeParameter("Type", "MATCHING_GIFT_PLAN_TYPE", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                End With
                .Add(pnMatchingGiftPlanTypeCode)

                ' Built the same way as the plan type code but drawn from the TRIBUTE_TYPE list in
                ' the FND subsystem, and it is not required.
                Dim pnTributeTypeCode As CodePropertyInfo = New CodePropertyInfo()
                With pnTributeTypeCode
                    .Name = "TributeTypeCode"
                    .ColumnName = "TRIBUTE_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(API.Core.AppCode)
                    .Caption = "Tribute Type"
                    .Description = "This code property displays the Tribute Type code."
                    .AccessModifier = AccessModifiers.ReadOnly
                    .Parameters.Add(New CodeParameter("Type", "TRIBUTE_TYPE", False))
                    .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                End With
                .Add(pnTributeTypeCode)

                ' List properties have no ColumnName; they describe how to find related records.
                ' This one links to at most one IFundRaisingFund in IFundRaisingFunds, where
                ' MinOccurs of 0 allows none, by matching OrganizationId, OrganizationUnitId and
                ' Fund. The first argument of each pair names this plan's property and the second
                ' names the target's.
                Dim pnFundInfo As ListPropertyInfo = New ListPropertyInfo()
                With pnFundInfo
                    .Name = "FundInfo"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the fund."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Partial
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnFundInfo)

                ' Same pattern as FundInfo, matching on organization, organization unit and
                ' Campaign to reach at most one campaign in IFundRaisingCampaigns.
                Dim pnCampaignInfo As ListPropertyInfo = New ListPropertyInfo()
                With pnCampaignInfo
                    .Name = "CampaignInfo"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the campaign."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Partial
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnCampaignInfo)

                ' Same pattern again, matching on organization, organization unit and Appeal to
                ' reach at most one appeal in IFundRaisingAppeals.
                Dim pnAppealInfo As ListPropertyInfo = New ListPropertyInfo()
                With pnAppealInfo
                    .Name = "AppealInfo"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information abou the appeal."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Partial
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnAppealInfo)

                ' Links the plan to at most one ICustomer in ICustomers by matching
                ' MasterCustomerId and SubCustomerId, which have the same names on both sides.
                Dim pnCustomerFundRaisingMatchingGiftPlanCustomerInfo As ListPropertyInfo = New ListPropertyInfo()
                With pnCustomerFundRaisingMatchingGiftPlanCustomerInfo
                    .Name = "CustomerFundRaisingMatchingGiftPlanCustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays information about the customer fundraising matching gift plan."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Partial
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnCustomerFundRaisingMatchingGiftPlanCustomerInfo)

                ' Targets the same customer collection as the previous list but through different
                ' source properties. InTributeToMasterCustomer and InTributeToSubCustomer on this
                ' plan are matched against MasterCustomerId and SubCustomerId on the customer,
                ' which shows that the first name in each pair is local and the second is the
                ' target's.
                Dim pnInTributeToCustomerInfo As ListPropertyInfo = New ListPropertyInfo()
                With pnInTributeToCustomerInfo
                    .Name = "InTributeToCustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.List
                    .Caption = ""
                    .Description = "This list property displays the 'In Tribute To' customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 1
                    .Relationship.Add(New RelationshipPair("InTributeToMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("InTributeToSubCustomer", "SubCustomerId", True, ValuePropogationFlags.None))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Partial
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnInTributeToCustomerInfo)

                ' From here on, the properties have no ColumnName and their descriptions call them
                ' transient, so none of them maps to a column of CUS_FND_MATCHING_GIFT_PLAN. None
                ' of them sets IsRequired.
                Dim pnPerGiftLimitDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnPerGiftLimitDescription
                    .Name = "PerGiftLimitDescription"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Per Gift Limit Description"
                    .Description = "This transient property displays the PerGift Limit Description."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnPerGiftLimitDescription)

                ' A transient Decimal with no default or range set.
                Dim pnAvailable As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnAvailable
                    .Name = "Available"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Available"
                    .Description = "This transient property displays the Available amount"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnAvailable)

                ' A transient Decimal with no default or range set.
                Dim pnMatchingGiftPledges As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnMatchingGiftPledges
                    .Name = "MatchingGiftPledges"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Matching Gift Pledges"
                    .Description = "This transient property displays the Matching Gift Pledges"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnMatchingGiftPledges)

                ' A transient Decimal with no default or range set.
                Dim pnMatchingGiftPayments As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnMatchingGiftPayments
                    .Name = "MatchingGiftPayments"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Matching Gift Payments"
                    .Description = "This transient property displays the Matching Gift Payments"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnMatchingGiftPayments)

                ' A transient Decimal with no default or range set.
                Dim pnDonationsMatched As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnDonationsMatched
                    .Name = "DonationsMatched"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Donations Matched"
                    .Description = "This transient property displays Donations Matched"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnDonationsMatched)

                ' Declared as Decimal like the other transient figures, with no default or range
                ' set.
                Dim pnDonorsMatched As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnDonorsMatched
                    .Name = "DonorsMatched"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Donors Matched"
                    .Description = "This transient property displays the Donors Matched"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnDonorsMatched)

                ' The product named in the description is not computed in this schema; the schema
                ' only declares the property and its default.
                Dim pnMaximumEmployeeMatchedGiftAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
                With pnMaximumEmployeeMatchedGiftAmount
                    .Name = "MaximumEmployeeMatchedGiftAmount"
                    .Type = GetType(System.Decimal)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Maximum Matching Gift Amount per Employee"
                    .Description = "Calculated as PER_GIFT_MATCH_UP_TO_AMOUNT times PER_GIFT_MATCHING_PCT"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                    .DefaultValue = 0.0R
                End With
                .Add(pnMaximumEmployeeMatchedGiftAmount)

                ' A transient string with no length limit set, unlike the stored string properties
                ' above.
                Dim pnPlanDescriptionMessage As StringValuePropertyInfo = New StringValuePropertyInfo()
                With pnPlanDescriptionMessage
                    .Name = "PlanDescriptionMessage"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.Normal
                    .Caption = "Plan Description Message"
                    .Description = "This transient property will display plan description message"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.ReadOnly
                End With
                .Add(pnPlanDescriptionMessage)

            End With

            ' The schema becomes part of the collection only here, after every property definition
            ' has been added to it.
            Schemas.Add(stMatchingGiftPlanSchema)

        End Sub

        ''' <summary>
        ''' Shared, so it needs no instance and does not rely on InitializeClass having run; it
        ''' resolves the item API type again from the item interface. GetMethod looks for a public
        ''' static PropertyDescriptors on that type or, through FlattenHierarchy, on its base types.
        ''' If one exists it is invoked with no target and no arguments and its result is cast;
        ''' otherwise TypeDescriptor.GetProperties builds the descriptors from the type itself.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim defaultType As Type = GetType(CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan)
            Dim apiType As Type = Global.App.GetAPITypeForInterface(defaultType)
            Dim mi As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
            Else
                Return CType(mi.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class
End Namespace
