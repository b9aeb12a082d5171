' Defines a typed collection of fund raising event forecasts and the schema that maps each
' forecast to FND_EVENT_FORECAST, its related lists and several values with no column. The
' constructors forward to the base collection. InitializeClass must run before InitializeSchema:
' it sets the name, the namespace, the interface pair and the concrete types resolved for them,
' and InitializeSchema reads _ListInterface to name the schema it builds. Fill by forecasting id
' resets the shared Filter, adds one criterion keyed by a schema property Name and then calls the
' base Fill, so the filter key and the schema have to stay in step. Item, Add, AddNew, CreateNew
' and Remove wrap base members so that callers work with the forecast interface rather than the
' base object type. The shared PropertyDescriptors resolves the same item type again and asks it,
' or plain type reflection, for binding descriptors.
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
''' <summary>
''' This is a typed collection of forecast items. The concrete list and item types are resolved at
''' runtime from their interfaces, and the schema maps each item to FND_EVENT_FORECAST.
''' </summary>
<Serializable(), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of Fund Raising Event Forecast objects"), _
 System.ComponentModel.ListBindable(True)> _
Public Class FundRaisingEventForecasts
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts

#Region " Constructors "

  ''' <summary>
  ''' Does no setup of its own. Everything specific to forecasts comes from the InitializeClass and
  ''' InitializeSchema overrides, so this constructor only forwards to the base.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization id and organization unit id straight to the base. Nothing here checks
  ''' them for Nothing or for empty text.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' A non-empty Name given here survives InitializeClass. An empty one is replaced by the class
  ''' name.
  ''' </summary>
  Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
    ' ParentObject goes to the base unchanged. This class keeps no field that refers to it, so any
    ' link to the parent lives in the base.
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' This signature is the one binary deserialization calls on types with custom serialization.
  ''' Keep it while the class is marked Serializable.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    ' This class reads nothing from info itself. Every value carried through deserialization is
    ' handled by the base constructor it forwards to.
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Base Class Overrides "

  ''' <summary>
  ''' Sets the identity the base collection works from: the display name, the namespace value, the
  ''' list and item interfaces, and the concrete types that App resolves for them. Each assignment
  ''' depends on the ones before it, as the comments inside explain.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' The default name is applied only when none was given. A name passed to the Name and
    ' ParentObject constructor is kept.
    If Me.Name.Length = 0 Then
      ' Me.Name must not be Nothing at the test above, because Length is read on it. For example,
      ' a collection built with the Name "Budget" keeps that name, while one whose Name has length
      ' 0 at this point becomes FundRaisingEventForecasts.
      Me.Name = "FundRaisingEventForecasts"
    End If
    ' This is set on every call, whichever name was kept above, so every instance reports the
    ' FundRaisingInfo namespace value.
    CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
    ' InitializeSchema names the schema after _ListInterface.FullName, so the field must be set
    ' before the schema is built.
    _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
    ' GetAPITypeForInterface reads _ListInterface, so that field must be assigned first. The same
    ' order applies to _ItemInterface and _ItemType below.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    ' _ItemInterface is the interface that Item, Add, AddNew, CreateNew and Remove all use for
    ' elements. _ItemType holds the concrete type App resolves for it, which is the same lookup
    ' that the shared PropertyDescriptors repeats.
    _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Shadows hides the base indexer for code that holds this class, so that code gets the forecast
  ''' interface without a cast. Code holding the base type still reaches the base Item. The same
  ''' member also fulfils the interface indexer.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.Item
    Get
      ' Any index outside 0 to Items.Count - 1, negative ones included, returns Nothing instead of
      ' throwing. Callers must check for Nothing before using the result.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        ' The base element is converted with CType, so an element that does not implement the
        ' forecast interface would throw InvalidCastException here. With 3 items, the indexes 0, 1
        ' and 2 reach this line, while 3 and -1 fall through to Nothing.
        Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast)
      End If
      Return Nothing
    End Get
  End Property

#End Region

#Region " Methods "

#Region " Fill "

  ''' <summary>
  ''' Loads the forecasts of one forecasting id by turning the id into a single filter criterion and
  ''' handing off to the base Fill. The Long parameter matches the Int64 type of that property in
  ''' the schema.
  ''' </summary>
  Public Overridable Overloads Sub Fill(FundRaisingEventForecastingId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.Fill
    ' Reset clears earlier criteria first. Without it, a second Fill would combine the old filter
    ' with the new id.
    Filter.Reset()
    ' The filter key must equal the Name of the forecasting-id property in InitializeSchema.
    ' Renaming one side alone leaves the filter pointing at no property. CStr turns an id of 42
    ' into "42".
    Filter.Add("FundRaisingEventForecastingId", CStr(FundRaisingEventForecastingId))
    ' This calls the parameterless Fill, which works from the Filter built just above. This
    ' overload does nothing further after that call returns.
    Fill()
  End Sub

#End Region

#End Region

  ''' <summary>
  ''' Adds through the base and returns a position, which satisfies the Integer return that the
  ''' interface's Add requires.
  ''' </summary>
  Public Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.Add
    ' Any value the base Add might return is not used. The index returned below is worked out from
    ' Count after the call instead.
    MyBase.Add(Item)
    ' Count - 1 is the index of the new item only when the base Add appends at the end. For
    ' example, a list of 3 becomes 4 and 3 is returned.
    Return (Me.Count - 1)
  End Function

  ''' <summary>
  ''' Hands the call to the base AddNew and returns its result as the forecast interface, converting
  ''' it on the way out. A result that does not implement that interface would fail at that
  ''' conversion.
  ''' </summary>
  Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.AddNew
    Return MyBase.AddNew()
  End Function

  ''' <summary>
  ''' Builds an object through BaseCreateNew and marks it as new before returning it. Nothing in
  ''' this method adds the object to this collection, so whether it joins the list depends on the
  ''' base.
  ''' </summary>
  Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.CreateNew
    Dim rv As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    ' The new-object flag is set here before the object is returned. AddNew in this class sets no
    ' flag itself.
    rv.IsNewObjectFlag = True
    ' rv is typed as IBusinessObject, so returning it as the forecast interface is a narrowing
    ' conversion. That conversion succeeds only if BaseCreateNew produced an object that
    ' implements the forecast interface.
    Return rv
  End Function

  ''' <summary>
  ''' Forwards the item straight to the base Remove. No check is made here that the item belongs to
  ''' this collection, and nothing is returned to say whether it was found.
  ''' </summary>
  Public Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts.Remove
    MyBase.Remove(Item)
  End Sub

  ''' <summary>
  ''' The stored columns come first, then the relationship lists, then the properties with no
  ''' column. All of them go into one schema built on FND_EVENT_FORECAST.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' s is declared as the ISchema interface but created as the concrete Schema class. Each
    ' property info below is added to it in the order written.
    Dim s As CALNENIX.API.Core.ISchema
    s = New CALNENIX.API.Core.Schema
    ' The schema is named by the full interface name, not by the collection's Name. For example,
    ' it is CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts, whereas the default Name set
    ' in InitializeClass is FundRaisingEventForecasts.
    s.Name = Me._ListInterface.FullName
    s.ItemCaption = "Fund Raising Event Forecast"
    ' Every ColumnName given below is a column of this table. Properties without a ColumnName have
    ' no place in it.
    s.TableName = "FND_EVENT_FORECAST"
    ' CBool("False") evaluates to False.
    s.UsePrimarySearchGroup = CBool("False")
    ' Declares FND_EVENT_FORECAST as a table, which is the kind of database object that TableName
    ' names here.
    s.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

    ' The forecasting id is the record's own number. It is auto-numbered, required and read-only
    ' on update, so a saved forecast keeps the id it was given.
    Dim fundRaisingEventForecastingIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With fundRaisingEventForecastingIdInfo
      .Name = "FundRaisingEventForecastingId"
      .ColumnName = "FND_EVENT_FORECASTING_ID"
      ' The Int64 type matches the Long that Fill takes, although Fill sends the id into the
      ' filter as text through CStr.
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Forecasting Id"
      .Description = "Forecasting Id"
      .IsValueType = True
      .IsAutoNumbered = True
      ' IsAutoNumbered and IsNumberGeneratedUpfront are set together, and neither flag appears on
      ' any other property in this schema.
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' This is the only property in the schema with a KeyPosition, so it alone forms the key.
      .KeyPosition = 1
      .MinValue = 0
      ' Twelve nines, so the range is 0 to 999,999,999,999. The detail, team and master ids and
      ' the concurrency id use the same bounds.
      .MaxValue = 999999999999
      ' Every property info in this schema, stored or not, uses the Private access modifier.
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      ' Each TypeRef value in this schema goes with only one .NET Type: BIGINT and numeric with
      ' Int64, AMOUNT with Decimal, int with Int32, datetime with DateTime, and YES_NO with
      ' Boolean.
      .TypeRef = "BIGINT"
      ' Only this property and ForecastTypeCode are marked as available for advanced search.
      .IsAvailableforAdvancedSearch = True
    End With
    s.Add(fundRaisingEventForecastingIdInfo)

    ' The detail id is required, so every forecast names an event detail. FundEventCompanyTeams,
    ' FundEventTeamLink, FundEventDetail, EventTeamLinkView, EventCompanyTeamLinkView and
    ' Registrants all join on it.
    Dim fundRaisingEventDetailIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With fundRaisingEventDetailIdInfo
      .Name = "FundRaisingEventDetailId"
      .ColumnName = "FND_EVENT_DETAIL_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Event Detail Id"
      .Description = "Event Detail Id"
      .IsValueType = True

      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "BIGINT"
    End With
    s.Add(fundRaisingEventDetailIdInfo)

    ' Unlike the detail id, the team id is neither required nor given a default, so a forecast may
    ' carry no team. FundEventTeamLink and EventTeamLinkView both pair on it.
    Dim fundRaisingEventTeamIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With fundRaisingEventTeamIdInfo
      .Name = "FundRaisingEventTeamId"
      .ColumnName = "FND_EVENT_TEAM_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Id"
      .Description = "Team Id"
      .IsValueType = True

      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "BIGINT"
    End With
    s.Add(fundRaisingEventTeamIdInfo)

    ' MasterCustomerId and SubCustomerId together identify the customer.
    ' ForecastCompanyCustomerInfo, FundEventCompanyTeams and EventCompanyTeamLinkView each pair
    ' both parts as a unit.
    Dim masterCustomerIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With masterCustomerIdInfo
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Master Customer Id"
      .Description = "Master Customer Id"
      .IsValueType = True

      ' The maximum length comes from a runtime parameter, not a fixed number. Changing that
      ' parameter changes this limit for every load.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Default
      ' With left padding by '0' to a length of 8, an id of 123 would read 00000123.
      .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "CUSTOMER_ID"

    End With
    s.Add(masterCustomerIdInfo)

    ' Stored as Int32 with the TypeRef SUB_SEQUENCE, unlike the Int64 BIGINT ids. It is neither
    ' required nor given a default.
    Dim subCustomerIdInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With subCustomerIdInfo
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(System.Int32)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sub Customer Id"
      .Description = "Sub Customer Id"
      .IsValueType = True

      .MinValue = 0
      ' The sub customer id runs from 0 to 999.
      .MaxValue = 999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "SUB_SEQUENCE"
    End With
    s.Add(subCustomerIdInfo)

    ' Unlike the other amounts, the two registrant averages have no DefaultValue.
    Dim actualRegistrantAverageAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualRegistrantAverageAmountInfo
      .Name = "ActualRegistrantAverageAmount"
      .ColumnName = "ACT_REGISTRANT_AVERAGE_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Walker Average"
      .Description = "Walker Average"
      .IsValueType = True

      ' The minimum is a Single literal while the maximum is a Decimal literal. Both describe the
      ' range 0 to 9,999,999,999,999.99.
      .MinValue = 0.0!
      ' 9,999,999,999,999.99 allows 13 digits before the point and 2 after, 15 digits in all.
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualRegistrantAverageAmountInfo)

    ' Registrant counts are Int32 with the TypeRef int. This count and its forecast counterpart
    ' are the only two properties using that TypeRef.
    Dim actualNoOfRegistrantInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With actualNoOfRegistrantInfo
      .Name = "ActualNoOfRegistrant"
      .ColumnName = "ACT_NUMBER_OF_REGISTRANTS"
      .Type = GetType(System.Int32)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Number of Walker"
      .Description = "Number of Walker"
      .IsValueType = True

      ' DefaultValue 0 gives a new forecast a count of zero rather than leaving it unset.
      .DefaultValue = 0
      .MinValue = 0
      ' Eight nines, so the count runs from 0 to 99,999,999, well inside the range of Int32.
      .MaxValue = 99999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "int"
    End With
    s.Add(actualNoOfRegistrantInfo)

    ' Each actual amount from here to the total revenue has a forecast counterpart later in the
    ' schema, with the same name after For instead of Actual and a FOR_ column prefix instead of
    ' ACT_.
    Dim actualCorporateOtherAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualCorporateOtherAmountInfo
      .Name = "ActualCorporateOtherAmount"
      .ColumnName = "ACT_CORPORATE_OTHER_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Other Revenue"
      .Description = "Other Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualCorporateOtherAmountInfo)

    Dim actualMatchingGiftAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualMatchingGiftAmountInfo
      .Name = "ActualMatchingGiftAmount"
      .ColumnName = "ACT_MATCHING_GIFT_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Matching Gift"
      .Description = "Matching Gift"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      ' This cap is 999,999,999,999, one digit shorter than the other amount caps and written
      ' without cents.
      .MaxValue = 999999999999D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualMatchingGiftAmountInfo)

    Dim actualSponsorshipAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualSponsorshipAmountInfo
      .Name = "ActualSponsorshipAmount"
      .ColumnName = "ACT_SPONSORSHIP_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sponsorship"
      .Description = "Sponsorship"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualSponsorshipAmountInfo)

    Dim actualSneakerSalesAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualSneakerSalesAmountInfo
      .Name = "ActualSneakerSalesAmount"
      .ColumnName = "ACT_SNEAKER_SALES_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sneaker Sales"
      .Description = "Sneaker Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualSneakerSalesAmountInfo)

    ' The total is a stored column with its own default of 0. Nothing in this schema derives it
    ' from the other amounts.
    Dim actualTotalRevenueAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualTotalRevenueAmountInfo
      .Name = "ActualTotalRevenueAmount"
      .ColumnName = "ACT_TOTAL_REVENUE_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Amount Raised"
      .Description = "Actual Total Revenue Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualTotalRevenueAmountInfo)

    ' The FOR_ block that starts here follows the ACT_ block in the same order: average, count,
    ' corporate other, matching gift, sponsorship, sneaker sales and total revenue.
    Dim forecastRegistrantAverageAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastRegistrantAverageAmountInfo
      .Name = "ForecastRegistrantAverageAmount"
      .ColumnName = "FOR_REGISTRANT_AVERAGE_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Walker Averaget"
      .Description = "Forecast Registrant Average Amount"
      .IsValueType = True

      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastRegistrantAverageAmountInfo)

    ' This has the same Int32 range, default and caption as ActualNoOfRegistrant, so only the Name
    ' and ColumnName tell the two counts apart.
    Dim forecastNoOfRegistrantInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With forecastNoOfRegistrantInfo
      .Name = "ForecastNoOfRegistrant"
      .ColumnName = "FOR_NUMBER_OF_REGISTRANTS"
      .Type = GetType(System.Int32)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Number of Walker"
      .Description = "Forecast No of Registrant"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 99999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "int"
    End With
    s.Add(forecastNoOfRegistrantInfo)

    Dim forecastCorporateOtherAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastCorporateOtherAmountInfo
      .Name = "ForecastCorporateOtherAmount"
      .ColumnName = "FOR_CORPORATE_OTHER_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Other Revenue"
      .Description = "Forecast Corporate Other Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastCorporateOtherAmountInfo)

    Dim forecastMatchingGiftAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastMatchingGiftAmountInfo
      .Name = "ForecastMatchingGiftAmount"
      .ColumnName = "FOR_MATCHING_GIFT_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Matching Gift"
      .Description = "Forecast Matching Gift Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      ' This cap is 10 to the power 20, far above the 13-digit caps on the other amounts. It also
      ' differs from the cap on ActualMatchingGiftAmount.
      .MaxValue = 100000000000000000000D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastMatchingGiftAmountInfo)

    Dim forecastSponsorshipAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastSponsorshipAmountInfo
      .Name = "ForecastSponsorshipAmount"
      .ColumnName = "FOR_SPONSORSHIP_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sponsorship"
      .Description = "Forecast Sponsorship Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastSponsorshipAmountInfo)

    Dim forecastSneakerSalesAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastSneakerSalesAmountInfo
      .Name = "ForecastSneakerSalesAmount"
      .ColumnName = "FOR_SNEAKER_SALES_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Sneaker Revenue"
      .Description = "Forecast Sneaker Sales Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastSneakerSalesAmountInfo)

    Dim forecastTotalRevenueAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastTotalRevenueAmountInfo
      .Name = "ForecastTotalRevenueAmount"
      .ColumnName = "FOR_TOTAL_REVENUE_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      ' The caption and Description here are the same text, while the actual total's caption reads
      ' Amount Raised.
      .Caption = "Forecast Total Revenue Amount"
      .Description = "Forecast Total Revenue Amount"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastTotalRevenueAmountInfo)

    ' The comments text can hold up to 2000 characters. Unlike the id strings, no padding or
    ' capitalization rule is set on it.
    Dim commentsInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With commentsInfo
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Comments"
      .Description = "Comments"
      .IsValueType = True

      .MaxLength = 2000
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "COMMENTS_LONG"
    End With
    s.Add(commentsInfo)

    ' AddedBy and AddedOn are required. ChangedBy and ChangedOn carry neither IsRequired nor a
    ' default, so nothing in the schema fills them on a new record.
    Dim addedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With addedByInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True

      .IsRequired = True
      ' The limit is 20 characters, the same as ChangedBy, and both use the USER_ID TypeRef.
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Default
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    s.Add(addedByInfo)

    Dim addedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
    With addedOnInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True

      .IsRequired = True
      ' Date.Today is read once, when InitializeSchema runs. The default is that day with the time
      ' stripped, not the day a record is saved.
      .DefaultValue = Date.Today.Date
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    s.Add(addedOnInfo)

    Dim changedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With changedByInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True

      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Default
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    s.Add(changedByInfo)

    Dim changedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
    With changedOnInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True

      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    s.Add(changedOnInfo)

    Dim concurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With concurrencyIdInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True

      ' The concurrency id is required and starts at 0 on a new row.
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "CONCURRENCY_ID"
    End With
    s.Add(concurrencyIdInfo)

    ' The walker money, national revenue and wrap-around amounts come after the audit and
    ' concurrency columns, so they sit outside the actual-then-forecast blocks above. Each still
    ' maps to its own column through ColumnName.
    Dim actualWalkerMoneyInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualWalkerMoneyInfo
      .Name = "ActualWalkerMoney"
      .ColumnName = "ACT_WALKER_MONEY_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Walker Money"
      .Description = "Walker Money"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualWalkerMoneyInfo)

    Dim forecastWalkerMoneyInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastWalkerMoneyInfo
      .Name = "ForecastWalkerMoney"
      .ColumnName = "FOR_WALKER_MONEY_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Forecast Walker Money"
      .Description = "Forecast Walker Money"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastWalkerMoneyInfo)

    ' The two national revenue amounts are the only stored amounts here with no FOR_ counterpart.
    Dim nationalSneakerRevenueAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With nationalSneakerRevenueAmountInfo
      .Name = "NationalSneakerRevenueAmount"
      .ColumnName = "NATIONAL_SNEAKER_REV_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "National Sneaker Revenue"
      .Description = "National Sneaker Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(nationalSneakerRevenueAmountInfo)

    Dim nationalSponsorRevenueAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With nationalSponsorRevenueAmountInfo
      .Name = "NationalSponsorRevenueAmount"
      .ColumnName = "NATIONAL_SPONSOR_REV_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "National Sponsor Revenue"
      .Description = "National Sponsor Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(nationalSponsorRevenueAmountInfo)

    Dim actualWrapAroundAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With actualWrapAroundAmountInfo
      .Name = "ActualWrapAroundAmount"
      .ColumnName = "ACT_WRAP_AROUND_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Wrap Around Revenue"
      .Description = "Wrap Around Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(actualWrapAroundAmountInfo)

    Dim forecastWrapAroundAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With forecastWrapAroundAmountInfo
      .Name = "ForecastWrapAroundAmount"
      .ColumnName = "FOR_WRAP_AROUND_AMOUNT"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Wrap Around Revenue"
      .Description = "Wrap Around Revenue"
      .IsValueType = True

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(forecastWrapAroundAmountInfo)

    Dim manualFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
    With manualFlagInfo
      .Name = "ManualFlag"
      .ColumnName = "MANUAL_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Manual Flag"
      .Description = "Manual Flag to Identify that a Company record is added manually"
      .IsValueType = True
      ' ManualFlag, the kickoff count and the attendance counts load with High priority. TeamGoal
      ' and NumofWalkerGoals load with Low priority.
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "YES_NO"

    End With
    s.Add(manualFlagInfo)

    ' This date has no default and is not required, so nothing in the schema sets it on a new
    ' record.
    Dim lastActualCalcDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
    With lastActualCalcDateInfo
      .Name = "LastActualCalcDate"
      .ColumnName = "LAST_ACTUAL_CALC_DATE"
      .Type = GetType(System.DateTime)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Last Actual Calc Date"
      .Description = "Last Actual Calc Date"
      .IsValueType = True

      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    s.Add(lastActualCalcDateInfo)

    Dim companyForecastTeamRollupFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
    With companyForecastTeamRollupFlagInfo
      .Name = "CompanyForecastTeamRollupFlag"
      .ColumnName = "COMPANY_FORECAST_TEAM_ROLLUP_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Forecast By Company"
      .Description = "Team Forecast By Company"
      .IsValueType = True

      ' The rollup flag defaults to False. ManualFlag has no DefaultValue.
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    s.Add(companyForecastTeamRollupFlagInfo)

    ' The master id is required and uses the same 0 to 999,999,999,999 range as the other BIGINT
    ' ids. FundRaisingFunctionInfo joins on it.
    Dim fundRaisingEventMasterIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With fundRaisingEventMasterIdInfo
      .Name = "FundRaisingEventMasterId"
      .ColumnName = "FND_EVENT_MASTER_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Event Master Id"
      .Description = "Event Master Id"
      .IsValueType = True

      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "BIGINT"
    End With
    s.Add(fundRaisingEventMasterIdInfo)

    ' The kickoff count and the four attendance counts are all Int64 with the TypeRef numeric, and
    ' each defaults to 0. Only their MaxValue differs, as noted below.
    Dim numofInternalKickoffsInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With numofInternalKickoffsInfo
      .Name = "NumofInternalKickoffs"
      .ColumnName = "NUM_INTERNAL_KICKOFFS"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Num of Internal Kickoffs"
      .Description = "Num of Internal Kickoffs"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High

      .DefaultValue = 0
      .MinValue = 0
      ' 999,999,999,999,999,999 has 18 digits and still fits in Int64, whose maximum is about 9.22
      ' times 10 to the 18.
      .MaxValue = 999999999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    s.Add(numofInternalKickoffsInfo)

    ' The property is named TeamGoal while its column is TEAM_FUNDRAISING_GOAL. The Fill filter
    ' and the relationship pairs refer to Names, so they must use TeamGoal.
    Dim teamGoalInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With teamGoalInfo
      .Name = "TeamGoal"
      .ColumnName = "TEAM_FUNDRAISING_GOAL"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Goal"
      .Description = "Team Goal"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Low

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(teamGoalInfo)

    ' This count is typed as Decimal with the AMOUNT type ref and amount range, unlike the Int64
    ' counts around it.
    Dim numofWalkerGoalsInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
    With numofWalkerGoalsInfo
      .Name = "NumofWalkerGoals"
      .ColumnName = "NUM_WALKER_GOALS"
      .Type = GetType(System.Decimal)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Num of Walker Goals"
      .Description = "Num of Walker Goals"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Low

      .DefaultValue = 0
      .MinValue = 0.0!
      .MaxValue = 9999999999999.99D
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "AMOUNT"
    End With
    s.Add(numofWalkerGoalsInfo)

    Dim corporateRecruitmentEventAttendanceInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With corporateRecruitmentEventAttendanceInfo
      .Name = "CorporateRecruitmentEventAttendance"
      .ColumnName = "CORPORATE_RECRUITMENT_EVENT_ATTENDANCE"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Corporate Recruitment Event Attendance"
      .Description = "Corporate Recruitment Event Attendance"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High

      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    s.Add(corporateRecruitmentEventAttendanceInfo)

    Dim familyTeamEventAttendanceInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With familyTeamEventAttendanceInfo
      .Name = "FamilyTeamEventAttendance"
      .ColumnName = "FAMILY_TEAM_EVENT_ATTENDANCE"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Family Team Event Attendance"
      .Description = "Family Team Event Attendance"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High

      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    s.Add(familyTeamEventAttendanceInfo)

    Dim teamCaptKickoffAttendanceInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With teamCaptKickoffAttendanceInfo
      .Name = "TeamCaptKickoffAttendance"
      .ColumnName = "TEAM_CAPT_KICKOFF_ATTENDANCE"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Captain Kick off Attendance"
      .Description = ""
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High

      .DefaultValue = 0
      .MinValue = 0
      ' This cap has 16 digits, two fewer than NumofInternalKickoffs and the other two attendance
      ' counts.
      .MaxValue = 9999999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    s.Add(teamCaptKickoffAttendanceInfo)

    Dim awardsCeremonyAttendanceInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With awardsCeremonyAttendanceInfo
      .Name = "AwardsCeremonyAttendance"
      .ColumnName = "AWARDS_CEREMONY_ATTENDANCE"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Awards Ceremony Attendance"
      .Description = "Awards Ceremony Attendance"
      .IsValueType = True
      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High

      .DefaultValue = 0
      .MinValue = 0
      ' This matches the 16-digit cap on TeamCaptKickoffAttendance, not the 18-digit cap of the
      ' other attendance counts.
      .MaxValue = 9999999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "numeric"
    End With
    s.Add(awardsCeremonyAttendanceInfo)

    ' This id has no range, default or required flag. Both WalkImportedFromEvent and
    ' FundRaisingPreviousEventDetail join through it, so changing its Name means changing both of
    ' those pairs.
    Dim importedWalkEventDetailIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With importedWalkEventDetailIdInfo
      .Name = "ImportedWalkEventDetailId"
      .ColumnName = "IMPORTED_WALK_EVENT_DETAIL_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Imported From"
      .Description = "Imported From"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      .TypeRef = "NUMERIC_ID"

    End With
    s.Add(importedWalkEventDetailIdInfo)

    ' This is the only code property in the schema. Its PropertyType is Code and its Type is
    ' AppCode rather than String, and it is required.
    Dim forecastTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
    With forecastTypeCodeInfo
      .Name = "ForecastTypeCode"
      .ColumnName = "FORECAST_TYPE_CODE"
      .IsValueType = True
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Forecast Type"
      .Description = "Forecast Type"
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
      ' The TYPE and SUBSYSTEM parameters together select the code list for ForecastTypeCode.
      ' Changing either points the property at different codes.
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "FORECAST_TYPE", False))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SUBSYSTEM", "FND", False))
    End With
    s.Add(forecastTypeCodeInfo)


    ' A list property found through the forecast's two customer id parts. With MinOccurs 0 and
    ' MaxOccurs 1, it gives zero or one customer.
    Dim forecastCompanyCustomerInfoInfo As New CALNENIX.API.Core.ListPropertyInfo
    With forecastCompanyCustomerInfoInfo
      .Name = "ForecastCompanyCustomerInfo"
      .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Forecast Company CustomerInfo"
      .Description = "Forecast Company CustomerInfo"
      .IsValueType = False
      ' Type is the single ICustomer while the target collection is ICustomers. The single-item
      ' list properties below pair types the same way.
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Both customer id parts are paired, so the customer match needs MasterCustomerId and
      ' SubCustomerId together.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      ' Every relationship in this schema is ParentToChild except FundEventCompanyTeams.
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(forecastCompanyCustomerInfoInfo)

    Dim walkImportedFromEventInfo As New CALNENIX.API.Core.ListPropertyInfo
    With walkImportedFromEventInfo
      .Name = "WalkImportedFromEvent"
      ' Type is the single forecast interface, so this property gives at most one forecast from
      ' the same kind of collection that defines it.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Imported from Event"
      .Description = "Imported from Event"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' This relationship points back at this same collection type. It matches
      ' ImportedWalkEventDetailId against the target's FundRaisingEventDetailId, which is not the
      ' key column. MaxOccurs 1 caps the result at one forecast.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ImportedWalkEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(walkImportedFromEventInfo)


    'needed to create a relationship that will populate the property

    Dim fundRaisingPreviousEventDetailInfo As New CALNENIX.API.Core.ListPropertyInfo
    ' This uses the same ImportedWalkEventDetailId pairing as WalkImportedFromEvent, but the
    ' target is the event detail collection instead of the forecast collection.
    With fundRaisingPreviousEventDetailInfo
      .Name = "FundRaisingPreviousEventDetail"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Detail"
      .Description = "Event Detail"
      .IsValueType = False
      ' This shares its target collection with FundEventDetail. Only the join differs:
      ' ImportedWalkEventDetailId here, the forecast's own detail id there.
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ImportedWalkEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(fundRaisingPreviousEventDetailInfo)

    Dim fundEventCompanyTeamsInfo As New CALNENIX.API.Core.ListPropertyInfo
    With fundEventCompanyTeamsInfo
      .Name = "FundEventCompanyTeams"
      ' Here Type and target are both the IFundRaisingEventTeamLinks collection interface, so the
      ' property holds the whole matching set rather than one link.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Company Teams"
      .Description = "Event Company Teams"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
      .Relationship.MinOccurs = 0
      ' MaxOccurs 0 appears only on list properties whose Type is a collection interface. The
      ' single-item list properties use 1.
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "ConstituentMasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "ConstituentSubCustomerID", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      ' This is the one relationship whose type is None rather than ParentToChild. It pairs the
      ' event detail id with the customer ids against the Constituent id properties of the team
      ' links.
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.None
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(fundEventCompanyTeamsInfo)

    Dim fundEventTeamLinkInfo As New CALNENIX.API.Core.ListPropertyInfo
    With fundEventTeamLinkInfo
      .Name = "FundEventTeamLink"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Team Link"
      .Description = "Event Team Linked"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Both the event detail id and the team id are paired. A forecast with no
      ' FundRaisingEventTeamId can match no single link.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(fundEventTeamLinkInfo)

    Dim fundEventDetailInfo As New CALNENIX.API.Core.ListPropertyInfo
    With fundEventDetailInfo
      .Name = "FundEventDetail"
      ' This is the same target as FundRaisingPreviousEventDetail, but the join uses the
      ' forecast's own detail id, so it gives the detail of the event this forecast belongs to.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Detail"
      .Description = "Event Detail"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Only the event detail id is paired. FundRaisingEventDetailId is required, so every
      ' forecast has a value to join on.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(fundEventDetailInfo)

    Dim eventTeamLinkViewInfo As New CALNENIX.API.Core.ListPropertyInfo
    With eventTeamLinkViewInfo
      .Name = "EventTeamLinkView"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkView)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Team Link View"
      .Description = "Event Team Link View"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The view names its keys EventId and TeamId, so the forecast's detail and team ids are
      ' mapped onto those names.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "EventId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventTeamId", "TeamId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(eventTeamLinkViewInfo)

    Dim eventCompanyTeamLinkViewInfo As New CALNENIX.API.Core.ListPropertyInfo
    With eventCompanyTeamLinkViewInfo
      .Name = "EventCompanyTeamLinkView"
      ' Unlike FundEventCompanyTeams, which pairs the customer ids with the Constituent id
      ' properties under RelationshipType None, this view pairs them with the linked company ids
      ' under ParentToChild.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Event Company Team Link View"
      .Description = "Event Company Team Link View"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "EventId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      ' The company ids map to LinkedCompanyId and LinkedCompanySubId in the view, together with
      ' the event id. This gives every team linked to this company for the event.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "LinkedCompanyId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "LinkedCompanySubId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(eventCompanyTeamLinkViewInfo)

    Dim fundRaisingFunctionInfoInfo As New CALNENIX.API.Core.ListPropertyInfo
    With fundRaisingFunctionInfoInfo
      .Name = "FundRaisingFunctionInfo"
      ' The only list property whose Type is a collection interface yet whose MaxOccurs is 1. The
      ' other collection-typed lists use 0.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "FundRaising Function Info"
      .Description = "FundRaising Function Info"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The master id is required on the forecast, so this join always has a value to match.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(fundRaisingFunctionInfoInfo)

    Dim registrantsInfo As New CALNENIX.API.Core.ListPropertyInfo
    With registrantsInfo
      .Name = "Registrants"
      ' Type and target are both the IFundRaisingEventRegistrants collection interface, and
      ' MaxOccurs is 0, as on the other collection-typed lists.
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Registrants"
      .Description = "This list property displays the registrants of the event."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Only the event detail id is paired here, with no customer pair. The list therefore holds
      ' every registrant of the event, not just those of this forecast's customer.
      .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentToChild
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(registrantsInfo)

    'Derived Property
    Dim linkedCustomerLabelNameInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    ' This and the properties after it have no ColumnName. They map to no column in
    ' FND_EVENT_FORECAST.
    With linkedCustomerLabelNameInfo
      ' Declared with a name, type and captions only: no ColumnName, length, default or
      ' relationship is set on it.
      .Name = "LinkedCustomerLabelName"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Linked Label Name"
      .Description = "Linked Label Name"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(linkedCustomerLabelNameInfo)

    Dim previousWalkActualsCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With previousWalkActualsCaptionInfo
      ' This is the first of six caption strings: previous and current walk actuals, current walk
      ' forecast, and previous year actuals, current year actuals and current year forecast. Each
      ' is a plain string with no column.
      .Name = "PreviousWalkActualsCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Previous Year Actuals Caption"
      .Description = "Previous Walk Actuals Caption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(previousWalkActualsCaptionInfo)

    Dim currentWalkActualsCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With currentWalkActualsCaptionInfo
      .Name = "CurrentWalkActualsCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Current Year Actuals Caption"
      .Description = "Current Walk Actuals Caption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(currentWalkActualsCaptionInfo)

    Dim currentWalkForecastCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With currentWalkForecastCaptionInfo
      .Name = "CurrentWalkForecastCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "CurrentWalkForecastCaption"
      .Description = "Current Walk Forecast Caption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(currentWalkForecastCaptionInfo)

    Dim previousYearActualsCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With previousYearActualsCaptionInfo
      .Name = "PreviousYearActualsCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Previous Year Actuals Caption"
      .Description = "Previous Year Actuals Caption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(previousYearActualsCaptionInfo)

    Dim currentYearActualsCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With currentYearActualsCaptionInfo
      .Name = "CurrentYearActualsCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Current Year Actuals Caption"
      .Description = "CurrentYearActualsCaption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(currentYearActualsCaptionInfo)

    Dim currentYearForecastCaptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With currentYearForecastCaptionInfo
      .Name = "CurrentYearForecastCaption"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "CurrentYearForecastCaption"
      .Description = "CurrentYearForecastCaption"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(currentYearForecastCaptionInfo)

    ' These counts have no range, default or TypeRef, unlike the stored Int64 columns above.
    Dim companyTeamCaptainCountInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    ' The team captain, walker and lead counts are the three Int64 values here that have no
    ' column, unlike every other Int64 property in the schema.
    With companyTeamCaptainCountInfo
      .Name = "CompanyTeamCaptainCount"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Captains"
      .Description = "Team Captains"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(companyTeamCaptainCountInfo)

    Dim companyTeamWalkerCountInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With companyTeamWalkerCountInfo
      .Name = "CompanyTeamWalkerCount"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Walkers"
      .Description = "Team Walkers"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(companyTeamWalkerCountInfo)

    Dim companyTeamLeadCountInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With companyTeamLeadCountInfo
      .Name = "CompanyTeamLeadCount"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Team Leads"
      .Description = "Team Leads"
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
    End With
    s.Add(companyTeamLeadCountInfo)


    ' The schema is registered only after every property has been added, so it is complete when
    ' added.
    Schemas.Add(s)
  End Sub

  ''' <summary>
  ''' Shared, so no collection instance is needed. On each call it resolves the item type through
  ''' App and prefers that type's own public static PropertyDescriptors over plain reflection.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim descriptorsMethod As System.Reflection.MethodInfo
    ' This repeats the lookup that InitializeClass stores in _ItemType, because a shared method
    ' cannot read instance fields.
    Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecast))
    ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
    ' item type be found as well. If that name has more than one public static overload, GetMethod
    ' throws AmbiguousMatchException.
    descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If descriptorsMethod Is Nothing Then
      ' With no static PropertyDescriptors on the item type, the descriptors come from ordinary
      ' type reflection over the concrete item type.
      Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
    End If
    ' Invoke passes no target and no arguments, so the method found must be static and take no
    ' parameters. Its result must be a PropertyDescriptorCollection, or CType throws
    ' InvalidCastException.
    Return CType(descriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

End Class

End Namespace
