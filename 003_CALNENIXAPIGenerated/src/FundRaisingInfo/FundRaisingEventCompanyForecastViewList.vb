' Gives typed access to rows of the database view FND_EVENT_COMPANY_FORECAST_VW, which holds
' actual and forecast fund raising figures for a company at one event detail. InitializeClass
' names the list and resolves its concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then describes each column, its key position,
' range, code lookup and related objects, and registers that description in Schemas.
' Fill(detailId, masterId, subId) rebuilds the shared Filter from those three key values and runs
' the base Fill. The Item, Add, AddNew, CreateNew and Remove members only wrap base collection
' calls with casts to IFundRaisingEventCompanyForecastView.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SystemTableInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable requires the SerializationInfo constructor further down to exist for
    ''' deserialization, and ListBindable and Bindable let component-model data binding treat the
    ''' list as a bindable data source.
    ''' </summary>
    <Serializable()> _
     <System.ComponentModel.ListBindable(True)> _
     <System.ComponentModel.Bindable(True)> _
     <System.ComponentModel.Description("A collection of Fund Raising Event Company Forecast View objects")> _
    Public Class FundRaisingEventCompanyForecastViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventCompanyForecastViewList

#Region " Constructors "
        ''' <summary>
        ''' All setup is left to the base constructor; this class adds nothing beyond the overrides
        ''' that follow.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <param name="OrgId">Organization ID. Can be blank for single-tenant databases.</param>
        ''' <param name="OrgUnitId">Organization Business Unit ID. Can be blank for single-tenant databases.</param>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Both IDs go straight to the base unchanged; per the parameter notes, either may be
            ' blank on a single-tenant database.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass only replaces an empty Name, so a non-empty name that reaches Name
        ''' through this constructor is not overwritten by the default class name there.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor matching the Serializable attribute; restoring the
        ''' collection's state is left entirely to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Initialize & Registration "
        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a caller-supplied name wins.
            If Name.Length = 0 Then Name = "FundRaisingEventCompanyForecastViewList"

            ' Records which API namespace the list belongs to, matching the FundRaisingInfo
            ' namespace the class is declared in.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            ' InitializeSchema reads _ListInterface.FullName for the schema name, so this field
            ' must be set before the schema is built or that line has no type to read.
            _ListInterface = GetType(IFundRaisingEventCompanyForecastViewList)
            ' The concrete list class is looked up from its interface rather than named directly,
            ' so whatever type App maps to the interface is the one recorded.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface and the concrete type resolved from it describe what each element
            ' is; the typed members below cast base results to this interface.
            _ItemInterface = GetType(IFundRaisingEventCompanyForecastView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Business Methods "

#Region " Item "


        ''' <summary>
        ''' Overloads the return typed object 
        ''' </summary>
        Public Default Overloads ReadOnly Property Item(nIndex As Integer) As IFundRaisingEventCompanyForecastView Implements IFundRaisingEventCompanyForecastViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items,
                ' indexes 0 to 2 are returned, while -1 or 3 give Nothing. Both comparisons are
                ' always evaluated because And does not short-circuit, which is harmless here.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer returns an untyped element, so the cast exposes it as the
                    ' forecast view interface; an element of another type would make the cast
                    ' fail.
                    Return CType(MyBase.Item(nIndex), IFundRaisingEventCompanyForecastView)
                Else
                    Return Nothing
                End If
            End Get

        End Property

#End Region


#Region " Fill "


        ''' <summary>
        ''' Fills the collection with the records of the given event detail and customer.
        ''' </summary>
        Public Overridable Overloads Sub Fill(FundRaisingEventDetailId As Long, MasterCustomerId As String, SubCustomerId As Integer) Implements IFundRaisingEventCompanyForecastViewList.Fill
            ' Clearing the filter first stops criteria from an earlier Fill call from piling up
            ' with the new ones, so each call filters on exactly the three values given.
            Me.Filter.Reset()
            ' The three filter names match the schema's key properties: FundRaisingEventDetailId
            ' is key position 1, MasterCustomerId 2 and SubCustomerId 3.
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Numeric keys are turned into strings for the filter; a SubCustomerId of 0 becomes
            ' "0" and a detail ID of 12345 becomes "12345".
            Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Me.Filter.Add("FundRaisingEventDetailId", CStr(FundRaisingEventDetailId))
            ' The parameterless base Fill then loads the rows using the filter just built.
            Me.Fill()
        End Sub

#End Region
#Region " Add "

        ''' <summary>
        ''' Adds a pre-existing object to the collection  
        ''' </summary>
        Public Shadows Function Add(Item As IFundRaisingEventCompanyForecastView) As Integer Implements IFundRaisingEventCompanyForecastViewList.Add
            ' Shadows hides the base Add so only the typed interface is accepted through this
            ' class.
            MyBase.Add(Item)
            ' The returned index assumes the item was appended at the end; if Count is 4 after the
            ' add, the new item is reported at index 3.
            Return Me.Count - 1
        End Function

#End Region
#Region "AddNew"

        Public Shadows Function AddNew() As IFundRaisingEventCompanyForecastView Implements IFundRaisingEventCompanyForecastViewList.AddNew
            ' Delegates creation to the base AddNew and casts the result; the element type comes
            ' from the item type resolved in InitializeClass.
            Return CType(MyBase.AddNew, IFundRaisingEventCompanyForecastView)
        End Function

#End Region
#Region " Create "
        ''' <summary>
        ''' Creates and adds a New object to the collection
        ''' </summary>
        Public Function CreateNew() As IFundRaisingEventCompanyForecastView Implements IFundRaisingEventCompanyForecastViewList.CreateNew
            ' BaseCreateNew supplies the instance and the flag is set on it before the typed cast.
            Dim Item As IBusinessObject = Me.BaseCreateNew
            ' IsNewObjectFlag marks the item as not yet loaded from the view, as opposed to rows
            ' brought in by Fill.
            Item.IsNewObjectFlag = True
            Return CType(Item, IFundRaisingEventCompanyForecastView)
        End Function
#End Region
#Region " Remove "
        ''' <summary>
        ''' Removes an object from the collection.
        ''' </summary>
        Public Overloads Sub Remove(Item As IFundRaisingEventCompanyForecastView) Implements IFundRaisingEventCompanyForecastViewList.Remove
            ' Removal goes straight to the base collection with no extra checks on the item.
            MyBase.Remove(Item)
        End Sub
#End Region

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one schema object describing every property of the list's items, including column
        ''' names, types, required flags, ranges, key positions, code lookups and relationships,
        ''' then registers it at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim c As ISchema = New Schema
            ' The schema is named after the list interface's full name, which InitializeClass must
            ' already have set in _ListInterface.
            c.Name = _ListInterface.FullName
            c.ItemCaption = "Fund Raising Event Company Forecast View"
            ' Every ColumnName below must match a column of this view, because that is how a
            ' property is tied to stored data.
            c.TableName = "FND_EVENT_COMPANY_FORECAST_VW"
            ' Marks the source as a database view, not a table.
            c.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

#Region " > Property Definitions "
            'Property Declarations. 
            'These specify the physical characteristics of the object's properties.

            Dim LABELNAME As StringValuePropertyInfo
            ' LabelName is required, allows up to 8000 characters, and is the only property in
            ' this schema marked for advanced search.
            LABELNAME = New StringValuePropertyInfo()
            With LABELNAME
                .Name = "LabelName"
                .ColumnName = "label_name"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Label Name"
                .Description = "Label Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True

            End With
            c.Add(LABELNAME)


            Dim CONFIG As LongValuePropertyInfo
            ' Despite the generic variable name, this declares FundRaisingEventForecastingId; it
            ' is required but has no key position, and like the other long IDs it ranges from 0 to
            ' twelve nines (999999999999).
            CONFIG = New LongValuePropertyInfo()
            With CONFIG
                .Name = "FundRaisingEventForecastingId"
                .ColumnName = "FND_EVENT_FORECASTING_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Forecasting Id"
                .Description = "Fund Raising Event Forecasting Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With
            c.Add(CONFIG)


            Dim CUSTOMER As StringValuePropertyInfo
            ' MasterCustomerId is key position 2; its maximum length is read from
            ' App.ApplicationRuntimeParameters.CustomerIDLength at schema build time rather than
            ' fixed here.
            CUSTOMER = New StringValuePropertyInfo()
            With CUSTOMER
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                ' Values follow the customer ID rules: upper case, padded on the left with the
                ' character "0", with no prefix.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"

            End With
            c.Add(CUSTOMER)


            Dim SUBSEQUENCE As IntegerValuePropertyInfo
            ' SubCustomerId is key position 3 and is limited to 0 through 999.
            SUBSEQUENCE = New IntegerValuePropertyInfo()
            With SUBSEQUENCE
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"

            End With
            c.Add(SUBSEQUENCE)


            Dim CONFIG2 As LongValuePropertyInfo
            ' FundRaisingEventTeamId is the one ID column here without IsRequired, so a row need
            ' not carry a team.
            CONFIG2 = New LongValuePropertyInfo()
            With CONFIG2
                .Name = "FundRaisingEventTeamId"
                .ColumnName = "FND_EVENT_TEAM_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Team Id"
                .Description = "Fund Raising Event Team Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With
            c.Add(CONFIG2)


            Dim CONFIG3 As LongValuePropertyInfo
            ' FundRaisingEventDetailId is key position 1; together with MasterCustomerId and
            ' SubCustomerId it forms the three-part key that Fill filters on.
            CONFIG3 = New LongValuePropertyInfo()
            With CONFIG3
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With
            c.Add(CONFIG3)


            Dim CONFIG4 As LongValuePropertyInfo
            ' FundRaisingEventMasterId is required, but unlike the other long IDs its TypeRef is
            ' "Bigint" rather than "NUMERIC_ID".
            CONFIG4 = New LongValuePropertyInfo()
            With CONFIG4
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Master Id"
                .Description = "Fund Raising Event Master Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "Bigint"

            End With
            c.Add(CONFIG4)


            Dim ACTUALREGISTRANTAVGAMOUNT As DecimalValuePropertyInfo
            ' Starts the ACT_ columns for actual figures. Each decimal amount in this schema
            ' ranges from 0 to 9999999999999.99, which is thirteen whole digits and two decimals,
            ' and none of them is required.
            ACTUALREGISTRANTAVGAMOUNT = New DecimalValuePropertyInfo()
            With ACTUALREGISTRANTAVGAMOUNT
                .Name = "ActualRegistrantAvgAmount"
                .ColumnName = "ACT_REGISTRANT_AVERAGE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Registrant Avg Amount"
                .Description = "Actual Registrant Avg Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALREGISTRANTAVGAMOUNT)


            Dim CONFIG5 As LongValuePropertyInfo
            ' Counts of registrants are whole numbers stored as Int64, sharing the NUMERIC_ID type
            ' and range used by the ID columns.
            CONFIG5 = New LongValuePropertyInfo()
            With CONFIG5
                .Name = "ActualNumberOfRegistrants"
                .ColumnName = "ACT_NUMBER_OF_REGISTRANTS"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Number Of Registrants"
                .Description = "Actual Number Of Registrants"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With
            c.Add(CONFIG5)


            Dim ACTUALCORPORATEOTHER As DecimalValuePropertyInfo
            ' The actual corporate other amount is declared like the other ACT_ amounts, differing
            ' only in name, caption and column.
            ACTUALCORPORATEOTHER = New DecimalValuePropertyInfo()
            With ACTUALCORPORATEOTHER
                .Name = "ActualCorporateOtherAmount"
                .ColumnName = "ACT_CORPORATE_OTHER_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Corporate Other Amount"
                .Description = "Actual Corporate Other Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALCORPORATEOTHER)


            Dim CONFIG6 As DecimalValuePropertyInfo
            ' Despite the generic variable name, this declares ActualMatchingGiftAmount with the
            ' shared amount range.
            CONFIG6 = New DecimalValuePropertyInfo()
            With CONFIG6
                .Name = "ActualMatchingGiftAmount"
                .ColumnName = "ACT_MATCHING_GIFT_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Matching Gift Amount"
                .Description = "Actual Matching Gift Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(CONFIG6)


            Dim ACTUALSPONSORSHIP As DecimalValuePropertyInfo
            ' The actual sponsorship amount follows the same amount rules as the rest of the ACT_
            ' group.
            ACTUALSPONSORSHIP = New DecimalValuePropertyInfo()
            With ACTUALSPONSORSHIP
                .Name = "ActualSponsorshipAmount"
                .ColumnName = "ACT_SPONSORSHIP_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Sponsorship Amount"
                .Description = "Actual Sponsorship Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALSPONSORSHIP)


            Dim ACTUALSNEAKERSALES As DecimalValuePropertyInfo
            ACTUALSNEAKERSALES = New DecimalValuePropertyInfo()
            With ACTUALSNEAKERSALES
                .Name = "ActualSneakerSalesAmount"
                .ColumnName = "ACT_SNEAKER_SALES_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Sneaker Sales Amount"
                .Description = "Actual Sneaker Sales Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALSNEAKERSALES)


            Dim ACTUALTOTALREVENUE As DecimalValuePropertyInfo
            ' ActualTotalRevenueAmount is read from its own view column; nothing in this schema
            ' computes it from the other ACT_ amounts.
            ACTUALTOTALREVENUE = New DecimalValuePropertyInfo()
            With ACTUALTOTALREVENUE
                .Name = "ActualTotalRevenueAmount"
                .ColumnName = "ACT_TOTAL_REVENUE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Total Revenue Amount"
                .Description = "Actual Total Revenue Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALTOTALREVENUE)


            Dim ACTUALWALKERMONEY As DecimalValuePropertyInfo
            ' ActualWalkerMoney and ForWalkerMoney drop the Amount suffix that the other money
            ' properties use, so callers must use these exact property names.
            ACTUALWALKERMONEY = New DecimalValuePropertyInfo()
            With ACTUALWALKERMONEY
                .Name = "ActualWalkerMoney"
                .ColumnName = "ACT_WALKER_MONEY_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Walker Money"
                .Description = "Actual Walker Money"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALWALKERMONEY)


            Dim ACTUALWRAPAROUND As DecimalValuePropertyInfo
            ' ActualWrapAroundAmount is the last member of the ACT_ group.
            ACTUALWRAPAROUND = New DecimalValuePropertyInfo()
            With ACTUALWRAPAROUND
                .Name = "ActualWrapAroundAmount"
                .ColumnName = "ACT_WRAP_AROUND_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Wrap Around Amount"
                .Description = "Actual Wrap Around Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(ACTUALWRAPAROUND)


            Dim FORREGISTRANTAVGAMOUNT As DecimalValuePropertyInfo
            ' The FOR_ columns hold forecast figures and mirror the ACT_ group one for one:
            ' registrant average, registrant count, corporate other, matching gift, sponsorship,
            ' sneaker sales, total revenue, walker money and wrap around. Any change to one group
            ' is likely needed in the other.
            FORREGISTRANTAVGAMOUNT = New DecimalValuePropertyInfo()
            With FORREGISTRANTAVGAMOUNT
                .Name = "ForRegistrantAvgAmount"
                .ColumnName = "FOR_REGISTRANT_AVERAGE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Registrant Avg Amount"
                .Description = "For Registrant Avg Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORREGISTRANTAVGAMOUNT)


            Dim CONFIG7 As LongValuePropertyInfo
            ' The forecast registrant count uses Int64 and the NUMERIC_ID range, exactly as its
            ' actual counterpart does.
            CONFIG7 = New LongValuePropertyInfo()
            With CONFIG7
                .Name = "ForNumberOfRegistrants"
                .ColumnName = "FOR_NUMBER_OF_REGISTRANTS"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Number Of Registrants"
                .Description = "For Number Of Registrants"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With
            c.Add(CONFIG7)


            Dim FORCORPORATEOTHER As DecimalValuePropertyInfo
            FORCORPORATEOTHER = New DecimalValuePropertyInfo()
            With FORCORPORATEOTHER
                .Name = "ForCorporateOtherAmount"
                .ColumnName = "FOR_CORPORATE_OTHER_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Corporate Other Amount"
                .Description = "For Corporate Other Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORCORPORATEOTHER)


            Dim CONFIG8 As DecimalValuePropertyInfo
            ' Despite the generic variable name, this declares ForMatchingGiftAmount, the forecast
            ' partner of ActualMatchingGiftAmount.
            CONFIG8 = New DecimalValuePropertyInfo()
            With CONFIG8
                .Name = "ForMatchingGiftAmount"
                .ColumnName = "FOR_MATCHING_GIFT_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Matching Gift Amount"
                .Description = "For Matching Gift Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(CONFIG8)


            Dim FORSPONSORSHIP As DecimalValuePropertyInfo
            FORSPONSORSHIP = New DecimalValuePropertyInfo()
            With FORSPONSORSHIP
                .Name = "ForSponsorshipAmount"
                .ColumnName = "FOR_SPONSORSHIP_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Sponsorship Amount"
                .Description = "For Sponsorship Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORSPONSORSHIP)


            Dim FORSNEAKERSALES As DecimalValuePropertyInfo
            FORSNEAKERSALES = New DecimalValuePropertyInfo()
            With FORSNEAKERSALES
                .Name = "ForSneakerSalesAmount"
                .ColumnName = "FOR_SNEAKER_SALES_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Sneaker Sales Amount"
                .Description = "For Sneaker Sales Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORSNEAKERSALES)


            Dim FORTOTALREVENUE As DecimalValuePropertyInfo
            ' ForTotalRevenueAmount, like its actual partner, is a stored column and is not
            ' derived here.
            FORTOTALREVENUE = New DecimalValuePropertyInfo()
            With FORTOTALREVENUE
                .Name = "ForTotalRevenueAmount"
                .ColumnName = "FOR_TOTAL_REVENUE_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Total Revenue Amount"
                .Description = "For Total Revenue Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORTOTALREVENUE)


            Dim FORWALKERMONEY As DecimalValuePropertyInfo
            FORWALKERMONEY = New DecimalValuePropertyInfo()
            With FORWALKERMONEY
                .Name = "ForWalkerMoney"
                .ColumnName = "FOR_WALKER_MONEY_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Walker Money"
                .Description = "For Walker Money"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORWALKERMONEY)


            Dim FORWRAPAROUND As DecimalValuePropertyInfo
            ' ForWrapAroundAmount closes the FOR_ group and so completes the set of pairs.
            FORWRAPAROUND = New DecimalValuePropertyInfo()
            With FORWRAPAROUND
                .Name = "ForWrapAroundAmount"
                .ColumnName = "FOR_WRAP_AROUND_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "For Wrap Around Amount"
                .Description = "For Wrap Around Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(FORWRAPAROUND)


            Dim NATIONALSNEAKERREV As DecimalValuePropertyInfo
            ' The two NATIONAL_ amounts have no actual or forecast counterpart; they are single
            ' columns with the same range as the other amounts.
            NATIONALSNEAKERREV = New DecimalValuePropertyInfo()
            With NATIONALSNEAKERREV
                .Name = "NationalSneakerRevAmount"
                .ColumnName = "NATIONAL_SNEAKER_REV_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "National Sneaker Rev Amount"
                .Description = "National Sneaker Rev Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(NATIONALSNEAKERREV)


            Dim NATIONALSPONSORREV As DecimalValuePropertyInfo
            ' NationalSponsorRevAmount follows the shared amount rules, from 0 to
            ' 9999999999999.99.
            NATIONALSPONSORREV = New DecimalValuePropertyInfo()
            With NATIONALSPONSORREV
                .Name = "NationalSponsorRevAmount"
                .ColumnName = "NATIONAL_SPONSOR_REV_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "National Sponsor Rev Amount"
                .Description = "National Sponsor Rev Amount"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"

            End With
            c.Add(NATIONALSPONSORREV)


            Dim TEAMFORECASTBYCOMPANY As BooleanValuePropertyInfo
            ' The caption shown to users is "Team Forecast By Company" while the property and
            ' column name speak of a team rollup; it defaults to False and uses the YES_NO type.
            TEAMFORECASTBYCOMPANY = New BooleanValuePropertyInfo()
            With TEAMFORECASTBYCOMPANY
                .Name = "CompanyForecastTeamRollupFlag"
                .ColumnName = "COMPANY_FORECAST_TEAM_ROLLUP_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Team Forecast By Company"
                .Description = "Company Forecast Team Rollup"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"

            End With
            c.Add(TEAMFORECASTBYCOMPANY)


            Dim COMMENT As StringValuePropertyInfo
            COMMENT = New StringValuePropertyInfo()
            ' Comments are optional and capped at 2000 characters.
            With COMMENT
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"

            End With
            c.Add(COMMENT)


#Region " Audit Property Declarations "
            'AuditAddOn, Audit Tracking Property Declarations

            Dim ADDOPER As StringValuePropertyInfo
            ' AddedBy is required, at most 20 characters, and forced to upper case, the same rules
            ' as ChangedBy.
            ADDOPER = New StringValuePropertyInfo()
            With ADDOPER
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"

            End With
            c.Add(ADDOPER)


            Dim ADDDATE As DateValuePropertyInfo
            ADDDATE = New DateValuePropertyInfo()
            With ADDDATE
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated once, when this schema is built, so the default is
                ' the date on which the schema was built, with time 00:00, not the date a record
                ' is later created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            c.Add(ADDDATE)


            Dim MODOPER As StringValuePropertyInfo
            ' ChangedBy and ChangedOn, unlike AddedBy and AddedOn, are not required.
            MODOPER = New StringValuePropertyInfo()
            With MODOPER
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"

            End With
            c.Add(MODOPER)


            Dim MODDATE As DateValuePropertyInfo
            ' ChangedOn has no default value, unlike AddedOn.
            MODDATE = New DateValuePropertyInfo()
            With MODDATE
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"

            End With
            c.Add(MODDATE)


#End Region

            Dim PERSISTTIMESTAMP As LongValuePropertyInfo
            ' ConcurrencyId is required, defaults to 0 and uses the same twelve-nine range as the
            ' IDs.
            PERSISTTIMESTAMP = New LongValuePropertyInfo()
            With PERSISTTIMESTAMP
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"

            End With
            c.Add(PERSISTTIMESTAMP)


            Dim MANUALFLAG As BooleanValuePropertyInfo
            ' ManualFlag defaults to True and is the only property in this schema given a
            ' DatabaseFillPriority, set to UserPropertyLoadPriority.
            MANUALFLAG = New BooleanValuePropertyInfo()
            With MANUALFLAG
                .Name = "ManualFlag"
                .ColumnName = "MANUAL_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Manual Flag"
                .Description = "Manual Flag"
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.UserPropertyLoadPriority
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"

            End With
            c.Add(MANUALFLAG)


            Dim CONFIG9 As CodePropertyInfo
            ' EventForecastTypeCode is a code property typed as AppCode rather than a plain value;
            ' its allowed codes are selected by the TYPE parameter FORECAST_TYPE and the SUBSYSTEM
            ' parameter FND.
            CONFIG9 = New CodePropertyInfo()
            With CONFIG9
                .Name = "EventForecastTypeCode"
                .ColumnName = "EVENT_FORECAST_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Event Forecast Type Code"
                .Description = "Event Forecast Type Code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("TYPE", "FORECAST_TYPE", False))
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))

            End With
            c.Add(CONFIG9)


#Region " Relationship Property Declarations "

            Dim FUNDRAISINGEVENTCOMPANY As ListPropertyInfo
            ' Reference to the event's company as an ICustomer drawn from an ICustomers
            ' collection, with at most one match (MinOccurs 0, MaxOccurs 1).
            FUNDRAISINGEVENTCOMPANY = New ListPropertyInfo()
            With FUNDRAISINGEVENTCOMPANY
                .Name = "FundRaisingEventCompany"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Caption = "Fund Raising Event Company"
                .Description = "Fund Raising Event Company"
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The company is matched on both parts of the customer key, MasterCustomerId to
                ' MasterCustomerId and SubCustomerId to SubCustomerId; both pairs are needed to
                ' identify one customer.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildObject
                .AccessModifier = AccessModifiers.Public

            End With
            c.Add(FUNDRAISINGEVENTCOMPANY)


            Dim COMPANYTRANSACTIONS As ListPropertyInfo
            ' Links the row to walker transaction view rows; the key names differ between the two
            ' sides, so MasterCustomerId pairs with CompanyMasterId and SubCustomerId pairs with
            ' CompanySubId.
            COMPANYTRANSACTIONS = New ListPropertyInfo()
            With COMPANYTRANSACTIONS
                .Name = "CompanyTransactions"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Caption = "Company Transactions"
                .Description = "Company Transactions"
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .Relationship.MinOccurs = 0
                ' MaxOccurs is 0 here, while the company reference above uses 1.
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "CompanyMasterId", True, ValuePropogationFlags.All))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "CompanySubId", True, ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ChildObject
                .AccessModifier = AccessModifiers.Public

            End With
            c.Add(COMPANYTRANSACTIONS)


            Dim EMPLOYEE As DecimalValuePropertyInfo
            ' CreditAmount is the only data property in this schema with no ColumnName set; it
            ' defaults to 0.
            EMPLOYEE = New DecimalValuePropertyInfo()
            With EMPLOYEE
                .Name = "CreditAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Credit Amount"
                .Description = "CreditAmount"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .DefaultValue = 0.0

            End With
            c.Add(EMPLOYEE)


#End Region

            ' The schema is registered only after every property has been added, so any new
            ' property must be added to c above this line.
            Schemas.Add(c)

#End Region
        End Sub

        ''' <summary>
        ''' Shared, so descriptors can be obtained without a list instance; it resolves the concrete
        ''' item type through App in the same way InitializeClass does.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim DescriptorMethod As System.Reflection.MethodInfo
            Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventCompanyForecastView))
            ' Looks for a public static PropertyDescriptors method on the item type;
            ' FlattenHierarchy lets the search also find one declared on a base class.
            DescriptorMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If DescriptorMethod Is Nothing Then
                ' When the item type has no such method, plain component-model reflection over the
                ' item type supplies the descriptors.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            End If
            ' The method is static, so it is invoked with no target and no arguments, and its
            ' result is cast to a PropertyDescriptorCollection.
            Return CType(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region
    End Class

End Namespace
