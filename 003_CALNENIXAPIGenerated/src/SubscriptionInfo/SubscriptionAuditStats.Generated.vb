' Defines a typed collection of subscription audit statistics records stored in the
' SUB_AUDIT_STATS table, where every record can carry a child Details list. InitializeClass names
' the list and resolves its concrete list and item types through App from the two interfaces.
' InitializeSchema describes each column with its caption, limits and TypeRef, the code tables
' behind the code properties, and the parent-child link, and then registers the schema in Schemas.
' The collection members hand the real work to BusinessObjectCollection and only cast results to
' ISubscriptionAuditStats. Fill(Long) narrows a load to one key by rewriting the shared Filter.
' The shared PropertyDescriptors method works without an instance and resolves the item type again
' on each call.
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.CodeTableManager
Imports CALNENIX.API.LanguageManager
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
#Region "Partial Class"
  Partial Public Class SubscriptionAuditStatsList
    Inherits BusinessObjectCollection
    Implements ISubscriptionAuditStatsList
#Region "Initialize"
    ''' <summary>
    ''' Sets up the list's identity before use. A name already given, for example through the (Name,
    ''' ParentObject) constructor, is kept. The concrete list and item types are whatever App maps
    ''' to the two interfaces.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Name.Length raises NullReferenceException if Name is Nothing, so Name must already hold a
      ' string, possibly empty, when this runs. Only the empty case gets the default.
      If Me.Name.Length = 0 Then
        ' The default is a literal string. If the class is renamed, this text does not change with
        ' it.
        Me.Name = "SubscriptionAuditStatsList"
      End If
      ' This is set on every call, whatever Name held. It tags the list with the SubscriptionInfo
      ' member of NamespaceEnum.
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
      ' GetType here yields the interface, not a concrete class. The concrete class comes only
      ' from App's mapping on the next line.
      _ListInterface = GetType(ISubscriptionAuditStatsList)
      ' Must follow the assignment of _ListInterface, which is the lookup input. InitializeSchema
      ' also reads _ListInterface for the schema name.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' The item pair is resolved the same way as the list pair, so both concrete types depend on
      ' App's mapping. PropertyDescriptors repeats this lookup for the item interface on its own.
      _ItemInterface = GetType(ISubscriptionAuditStats)
      ' _ItemType holds whatever App returns for ISubscriptionAuditStats, and this class does not
      ' check that value here.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#Region " List Collection Methods"
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of raising an error. With three items, both
    ''' Item(3) and Item(-1) return Nothing, so callers must check the result.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ISubscriptionAuditStats _
      Implements ISubscriptionAuditStatsList.Item
      Get
        ' The bounds test uses Items.Count, the base list's current size. With an empty list,
        ' every index, including 0, returns Nothing. Both comparisons are plain integer tests, so
        ' evaluating them with And gives the same result as a short-circuit test.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' MyBase.Item returns the base element type. CType raises InvalidCastException if the
          ' stored object does not implement ISubscriptionAuditStats, rather than returning
          ' Nothing.
          Return CType(MyBase.Item(nIndex), ISubscriptionAuditStats)
        End If
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Loads the records for one SubAuditStatsId. Reset clears any earlier filter conditions, so
    ''' only the id condition applies. The id is passed as text, for example 42 becomes "42".
    ''' </summary>
    Public Overloads Overridable Sub Fill(ByVal SubAuditStatsId As Long)
      Filter.Reset()
      ' The condition is keyed by the property Name, not the column SUB_AUDIT_STATS_ID. CStr gives
      ' plain digits with no grouping, so 1234567 becomes "1234567" and -5 becomes "-5".
      Filter.Add("SubAuditStatsId", CStr(SubAuditStatsId))
      ' Me.Fill() resolves to the parameterless overload, so this does not call itself again. The
      ' load uses whatever conditions Filter holds at this point, which is only the id condition
      ' added above.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the add. That is the new item's index when the base Add appends to
    ''' the end. For example, adding to a list of two returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As ISubscriptionAuditStats) As Integer Implements ISubscriptionAuditStatsList.Add
      ' If the base Add raises an exception, the next line never runs, so no index is returned for
      ' an item that was not added.
      MyBase.Add(Item)
      ' Count is read after the add, so it already includes the new item. For an empty list, the
      ' add makes Count 1 and the method returns 0.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the item typed as ISubscriptionAuditStats. Creation
    ''' and insertion are done by the base collection.
    ''' </summary>
    Public Shadows Function AddNew() As ISubscriptionAuditStats Implements ISubscriptionAuditStatsList.AddNew
      ' If the base AddNew returns Nothing, CType of Nothing to an interface is still Nothing, and
      ' no exception is raised here.
      Return CType(MyBase.AddNew(), ISubscriptionAuditStats)
    End Function

    ''' <summary>
    ''' Builds a typed item and marks it new. This method never calls Add itself, so the caller
    ''' decides whether the item joins the list.
    ''' </summary>
    Public Function CreateNew() As ISubscriptionAuditStats Implements ISubscriptionAuditStatsList.CreateNew
      ' o is typed as IBusinessObject so the new-object flag can be set through that interface
      ' before the result is narrowed.
      Dim o As IBusinessObject
      ' The base collection decides which concrete object is created.
      o = MyBase.BaseCreateNew()
      ' If BaseCreateNew returned Nothing, this assignment would raise NullReferenceException. The
      ' flag is set before the caller ever sees the object.
      o.IsNewObjectFlag = True
      ' The narrowing cast succeeds only if the created object implements ISubscriptionAuditStats.
      ' Otherwise it raises InvalidCastException.
      Return CType(o, ISubscriptionAuditStats)
    End Function

    ''' <summary>
    ''' Typing the parameter as ISubscriptionAuditStats keeps the interface contract limited to
    ''' audit stats items. The base collection performs the removal and decides what happens when
    ''' the item is absent.
    ''' </summary>
    Public Sub Remove(ByVal Item As ISubscriptionAuditStats) Implements ISubscriptionAuditStatsList.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

    ''' <summary>
    ''' Describes how each property maps to a column of SUB_AUDIT_STATS, with its caption, limits
    ''' and code table. Every property uses AccessModifiers.Read. Properties are registered in the
    ''' order they are added to d.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      'SubscriptionAuditStats Object Schema
      Dim s As ISchema
      ' s and d are two views of one schema. Table-level settings go through s, and property
      ' registration goes through d.
      Dim d As IPropertyInfoList
      s = New Schema
      ' The schema is named after the list interface's full name, so InitializeClass must have set
      ' _ListInterface before this runs.
      s.Name = _ListInterface.FullName
      ' ItemCaption names a single record, while each property's Caption below names a single
      ' field.
      s.ItemCaption = "Subscription Audit Stats"
      ' Every ColumnName set below refers to a column of this table. The exception is Details,
      ' which has no ColumnName.
      s.TableName = "SUB_AUDIT_STATS"
      ' DatabaseObjectType records that SUB_AUDIT_STATS is read as a table.
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      ' d is the same schema object seen as its property list. Every d.Add below adds to s.
      d = s

      ' Each value block below follows the same steps. It creates a typed PropertyInfo, sets Name
      ' for callers and filters, ColumnName for the database, the .NET Type, kind, caption and
      ' description, then limits, and finally adds the result to d. In every value block, the
      ' PropertyInfo class matches .Type: Long, String, Decimal, Date, Boolean or Integer.
      Dim SubAuditStatsId As New LongValuePropertyInfo
      With SubAuditStatsId
        .Name = "SubAuditStatsId"
        .ColumnName = "SUB_AUDIT_STATS_ID"
        ' GetType(Long) must agree with LongValuePropertyInfo and with the Long parameter of
        ' Fill(Long).
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Audit Stats ID"
        .Description = "This value property displays the audiit stats ID."
        ' IsValueType is True for every property in this schema except Details, the only list
        ' property.
        .IsValueType = True
        ' The key is flagged required. Properties that do not set IsRequired, such as AddressLabel
        ' or the cycle dates, are simply not flagged.
        .IsRequired = True
        ' SubAuditStatsId is the only property with a KeyPosition, so it is the record key.
        ' Fill(Long) filters on this name and the Details relationship joins on it. Keep all three
        ' in step.
        .KeyPosition = 1
        ' The 0L literal is a Long, matching .Type. An id of -1 falls outside the declared range.
        .MinValue = 0L
        ' Twelve nines, well inside the range of Long. The same limits apply to every NUMERIC_ID
        ' and CONCURRENCY_ID property here.
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      d.Add(SubAuditStatsId)

      ' SubIssueFulfillmentId shares the key's NUMERIC_ID range and required flag, but it has no
      ' KeyPosition, so it is an ordinary column.
      Dim SubIssueFulfillmentId As New LongValuePropertyInfo
      With SubIssueFulfillmentId
        .Name = "SubIssueFulfillmentId"
        .ColumnName = "SUB_ISSUE_FULFILLMENT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Issue Fulfillment ID"
        .Description = "This value property displays the issue fulfillment ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      d.Add(SubIssueFulfillmentId)

      Dim AddressLabel As New StringValuePropertyInfo
      With AddressLabel
        .Name = "AddressLabel"
        .ColumnName = "ADDRESS_LABEL"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Address Label"
        .Description = "This value property displays the address label."
        .IsValueType = True
        ' A label longer than 800 characters exceeds the declared length. No Capitalization rule
        ' is set, unlike the code-like strings further down.
        .MaxLength = 800
        .AccessModifier = AccessModifiers.Read
        ' TypeRef mixes lowercase database type names (varchar, datetime, char, numeric) with
        ' upper-case names such as NUMERIC_ID or AMOUNT. It is copied as given for each property.
        .TypeRef = "varchar"
      End With
      d.Add(AddressLabel)

      ' BaseExtendedAmount is not flagged required, unlike PaymentTotal and RateAmount, which use
      ' the same AMOUNT range.
      Dim BaseExtendedAmount As New DecimalValuePropertyInfo
      With BaseExtendedAmount
        .Name = "BaseExtendedAmount"
        .ColumnName = "BASE_EXTENDED_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Extended Amount"
        .Description = "This value property displays the extended amount."
        .IsValueType = True
        ' AMOUNT limits allow 13 integer digits and 2 decimal places, for example
        ' 9,999,999,999,999.99. BaseTotalAmount, PaymentTotal and RateAmount use the same range.
        .MinValue = -9999999999999.99D
        ' The D suffix keeps both limits as exact Decimal values. Without it, a literal such as
        ' 9999999999999.99 would be a Double.
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      d.Add(BaseExtendedAmount)

      Dim BaseUnitPrice As New DecimalValuePropertyInfo
      With BaseUnitPrice
        .Name = "BaseUnitPrice"
        .ColumnName = "BASE_UNIT_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Unit Price"
        .Description = "This value property displays the unit price."
        .IsValueType = True
        ' PRICE is narrower than AMOUNT, with 10 integer digits and 2 decimals, for a maximum of
        ' 9,999,999,999.99.
        .MinValue = -9999999999.99D
        .MaxValue = 9999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "PRICE"
      End With
      d.Add(BaseUnitPrice)

      ' BaseTotalAmount is not flagged required. It has no rule here tying it to
      ' BaseExtendedAmount or BaseUnitPrice.
      Dim BaseTotalAmount As New DecimalValuePropertyInfo
      With BaseTotalAmount
        .Name = "BaseTotalAmount"
        .ColumnName = "BASE_TOTAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Total Amount"
        .Description = "This value property displays the total amount."
        .IsValueType = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      d.Add(BaseTotalAmount)

      ' Date properties set no MinValue or MaxValue, so no range is declared for them.
      Dim CycleBeginDate As New DateValuePropertyInfo
      With CycleBeginDate
        .Name = "CycleBeginDate"
        .ColumnName = "CYCLE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Begin Date"
        .Description = "This value property displays the begin date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(CycleBeginDate)

      ' No rule here requires CycleEndDate to fall on or after CycleBeginDate. Each date is
      ' described on its own.
      Dim CycleEndDate As New DateValuePropertyInfo
      With CycleEndDate
        .Name = "CycleEndDate"
        .ColumnName = "CYCLE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "End Date"
        .Description = "This value property displays the end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(CycleEndDate)

      ' PaymentTotal is flagged required, unlike the other payment-related fields LastPaymentDate
      ' and PaidFlag.
      Dim PaymentTotal As New DecimalValuePropertyInfo
      With PaymentTotal
        .Name = "PaymentTotal"
        .ColumnName = "PAYMENT_TOTAL"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Payment Total"
        .Description = "This value property displays the payment total. "
        .IsValueType = True
        .IsRequired = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      d.Add(PaymentTotal)

      ' LastPaymentDate is not flagged required and has no date range.
      Dim LastPaymentDate As New DateValuePropertyInfo
      With LastPaymentDate
        .Name = "LastPaymentDate"
        .ColumnName = "LAST_PAYMENT_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Last Payment Due"
        .Description = "This value property displays the last payment date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(LastPaymentDate)

      ' Every Boolean property in this schema uses TypeRef YES_NO: QualifiedFlag,
      ' QualifiedPaidFlag, PaidFlag, PostExpireFlag and AddFlag. None of them is flagged required.
      Dim QualifiedFlag As New BooleanValuePropertyInfo
      With QualifiedFlag
        .Name = "QualifiedFlag"
        .ColumnName = "QUALIFIED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualified"
        .Description = "This value property allows for the setting of the Qualified flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      d.Add(QualifiedFlag)

      Dim QualifiedPaidFlag As New BooleanValuePropertyInfo
      With QualifiedPaidFlag
        .Name = "QualifiedPaidFlag"
        .ColumnName = "QUALIFIED_PAID_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualified Paid"
        .Description = "This value property allows for the setting of the Qualified Paid flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      d.Add(QualifiedPaidFlag)

      ' QualDate is required, unlike QualificationDate further down, which has the same caption.
      Dim QualDate As New DateValuePropertyInfo
      With QualDate
        .Name = "QualDate"
        .ColumnName = "QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualification Date"
        .Description = "This value property displays the qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(QualDate)

      Dim QualBatch As New StringValuePropertyInfo
      With QualBatch
        .Name = "QualBatch"
        .ColumnName = "QUAL_BATCH"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualification Batch"
        .Description = "This value property displays the qualification batch."
        .IsValueType = True
        .IsRequired = True
        ' QualBatch is limited to 10 characters, so an 11-character batch value exceeds the
        ' declared length.
        .MaxLength = 10
        ' AllUpper capitalization also applies to the user, organization, country and state code
        ' properties below.
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "BATCH_ID"
      End With
      d.Add(QualBatch)

      ' IndustryQualDate, CompanyQualDate, JobTitleQualDate, JobFunctionQualDate and SicQualDate
      ' are all flagged required. So are IndustryCode, CompanySizeCode, JobTitleCode,
      ' JobFunctionCode and SicCode further down.
      Dim IndustryQualDate As New DateValuePropertyInfo
      With IndustryQualDate
        .Name = "IndustryQualDate"
        .ColumnName = "INDUSTRY_QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Industry Qualification Date"
        .Description = "This value property displays the industry qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(IndustryQualDate)

      Dim CompanyQualDate As New DateValuePropertyInfo
      With CompanyQualDate
        .Name = "CompanyQualDate"
        .ColumnName = "COMPANY_QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Company Qualification Date"
        .Description = "This value property displays the company qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(CompanyQualDate)

      Dim JobTitleQualDate As New DateValuePropertyInfo
      With JobTitleQualDate
        .Name = "JobTitleQualDate"
        .ColumnName = "JOB_TITLE_QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job Title Qualification Date"
        .Description = "This value property displays the job title qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(JobTitleQualDate)

      Dim JobFunctionQualDate As New DateValuePropertyInfo
      With JobFunctionQualDate
        .Name = "JobFunctionQualDate"
        .ColumnName = "JOB_FUNCTION_QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Job Function Qualification Date"
        .Description = "This value property displays the job function qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(JobFunctionQualDate)

      Dim SicQualDate As New DateValuePropertyInfo
      With SicQualDate
        .Name = "SicQualDate"
        .ColumnName = "SIC_QUAL_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "SIC Qualification Date"
        .Description = "This value property displays the SIC qualification date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(SicQualDate)

      Dim AddedBy As New StringValuePropertyInfo
      With AddedBy
        .Name = "AddedBy"
        ' The column names ADDOPER, ADDDATE, MODOPER and MODDATE differ from the property names.
        ' Columns are mapped by ColumnName, not by Name.
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        ' The USER_ID limit of 20 characters applies to both AddedBy and ChangedBy.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      d.Add(AddedBy)

      ' Neither AddedOn nor ChangedOn is flagged required. Of the four add and modify properties,
      ' only AddedBy is.
      Dim AddedOn As New DateValuePropertyInfo
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(AddedOn)

      ' ChangedBy has the same length and capitalization as AddedBy but is not flagged required.
      Dim ChangedBy As New StringValuePropertyInfo
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      d.Add(ChangedBy)

      Dim ChangedOn As New DateValuePropertyInfo
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(ChangedOn)

      ' ConcurrencyId has the same numeric range as the ids but its own TypeRef. It is not flagged
      ' required and has no KeyPosition.
      Dim ConcurrencyId As New LongValuePropertyInfo
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CONCURRENCY_ID"
      End With
      d.Add(ConcurrencyId)

      ' ORG_ID and ORG_UNIT_ID share TypeRef ORG and an 8-character limit. A 9-character value
      ' exceeds the limit for either one.
      Dim OrganizationId As New StringValuePropertyInfo
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ORG"
      End With
      d.Add(OrganizationId)

      Dim OrganizationUnitId As New StringValuePropertyInfo
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ORG"
      End With
      d.Add(OrganizationUnitId)

      Dim NthControlSeq As New IntegerValuePropertyInfo
      With NthControlSeq
        .Name = "NthControlSeq"
        .ColumnName = "NTH_CONTROL_SEQ"
        ' Integer suffices here because 99999 is far below Integer's maximum of 2,147,483,647.
        ' OrderQuantity, whose range is wider, uses Long instead.
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Nth Control Order"
        .Description = "This value property displays the 'Nth' control order."
        .IsValueType = True
        ' COUNT_SMALL allows five digits either way, from -99999 to 99999.
        .MinValue = -99999
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "COUNT_SMALL"
      End With
      d.Add(NthControlSeq)

      Dim PaidFlag As New BooleanValuePropertyInfo
      With PaidFlag
        .Name = "PaidFlag"
        .ColumnName = "PAID_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Paid"
        .Description = "This value property allows for the setting of the Paid flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      d.Add(PaidFlag)

      Dim OrderDate As New DateValuePropertyInfo
      With OrderDate
        .Name = "OrderDate"
        .ColumnName = "ORDER_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Order Date"
        .Description = "This value property displays the order date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(OrderDate)

      Dim SubscriptionLength As New DecimalValuePropertyInfo
      With SubscriptionLength
        .Name = "SubscriptionLength"
        .ColumnName = "SUBSCRIPTION_LENGTH"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Subscription Length"
        .Description = "This value property displays the subscription length."
        .IsValueType = True
        .IsRequired = True
        ' Three integer digits either way, from -999 to 999. Decimal allows fractional lengths
        ' within that range.
        .MinValue = -999D
        .MaxValue = 999D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      d.Add(SubscriptionLength)

      Dim OrderQuantity As New LongValuePropertyInfo
      With OrderQuantity
        .Name = "OrderQuantity"
        .ColumnName = "ORDER_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Quantity"
        .Description = "This value property displays the order quantity."
        .IsValueType = True
        .IsRequired = True
        ' QUANTITY allows ten digits, up to 9,999,999,999. That exceeds the largest Integer value,
        ' so the property is Long.
        .MinValue = -9999999999L
        .MaxValue = 9999999999L
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "QUANTITY"
      End With
      d.Add(OrderQuantity)

      ' RateAmount uses the AMOUNT range, not the narrower PRICE range of BaseUnitPrice.
      Dim RateAmount As New DecimalValuePropertyInfo
      With RateAmount
        .Name = "RateAmount"
        .ColumnName = "RATE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Rate Amount"
        .Description = "This value property displays the rate amount."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      d.Add(RateAmount)

      Dim PostExpireFlag As New BooleanValuePropertyInfo
      With PostExpireFlag
        .Name = "PostExpireFlag"
        .ColumnName = "POST_EXPIRE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Post Expiration"
        .Description = "This value property allows for the setting of the Post Expire flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      d.Add(PostExpireFlag)

      Dim CountryCode As New StringValuePropertyInfo
      With CountryCode
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Country"
        .Description = "This value property displays the country code."
        .IsValueType = True
        .IsRequired = True
        ' CountryCode allows 5 characters and StateCode allows 6. Both are required and both use
        ' AllUpper.
        .MaxLength = 5
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "COUNTRY_CODE"
      End With
      d.Add(CountryCode)

      Dim StateCode As New StringValuePropertyInfo
      With StateCode
        .Name = "StateCode"
        .ColumnName = "STATE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "State"
        .Description = "This value property displays the state code."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 6
        .Capitalization = CapitalizationRuleEnum.AllUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "STATE_CODE"
      End With
      d.Add(StateCode)

      ' PostalCode has no Capitalization rule and is not flagged required, unlike CountryCode and
      ' StateCode.
      Dim PostalCode As New StringValuePropertyInfo
      With PostalCode
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code."
        .IsValueType = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "POSTAL_CODE"
      End With
      d.Add(PostalCode)

      ' QUALIFICATION_DATE is a different column from QUAL_DATE, although both have the caption
      ' "Qualification Date". Use Name or ColumnName to tell them apart. Unlike QualDate, this one
      ' is not required.
      Dim QualificationDate As New DateValuePropertyInfo
      With QualificationDate
        .Name = "QualificationDate"
        .ColumnName = "QUALIFICATION_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualification Date"
        .Description = "This value property displays the qualification date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      d.Add(QualificationDate)

      ' AddFlag is a YES_NO Boolean like the other flags and is not flagged required.
      Dim AddFlag As New BooleanValuePropertyInfo
      With AddFlag
        .Name = "AddFlag"
        .ColumnName = "ADD_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Subscription Add"
        .Description = "This value property allows for the setting of the Add flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      d.Add(AddFlag)

      Dim AuditRegionBreakCode As New StringValuePropertyInfo
      With AuditRegionBreakCode
        .Name = "AuditRegionBreakCode"
        .ColumnName = "AUDIT_REGION_BREAK_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Audit Region Break"
        .Description = "This value property displays the audit region break code."
        .IsValueType = True
        ' The widest text column here, with up to 8000 characters. It is typed char and offered in
        ' advanced search.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "char"
        .IsAvailableforAdvancedSearch = True
      End With
      d.Add(AuditRegionBreakCode)

      ' Code properties hold AppCode values. The Subsystem and Type parameters select the code
      ' table, so the stored value must exist in that table.
      Dim CustomerClassCode As New CodePropertyInfo
      With CustomerClassCode
        .Name = "CustomerClassCode"
        .ColumnName = "CUSTOMER_CLASS_CODE"
        ' Code properties set IsValueType to True like the plain values, even though their Type is
        ' a class.
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        ' Every code property in this schema has Type AppCode, so their values are not exposed as
        ' plain strings.
        .Type = GetType(AppCode)
        .Caption = "Customer Class"
        .Description = "This code property displays the Customer Class code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        ' In every SUB code property, the Subsystem parameter is added before the Type parameter.
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        ' The Type value is the code table name, not the column name. Here both read
        ' CUSTOMER_CLASS.
        .Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
      End With
      d.Add(CustomerClassCode)

      Dim CustomerStatusCode As New CodePropertyInfo
      With CustomerStatusCode
        .Name = "CustomerStatusCode"
        .ColumnName = "CUSTOMER_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Customer Status"
        .Description = "This code property displays the Customer Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "CUSTOMER_STATUS", False))
      End With
      d.Add(CustomerStatusCode)

      Dim LineStatusCode As New CodePropertyInfo
      With LineStatusCode
        .Name = "LineStatusCode"
        .ColumnName = "LINE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Line Status"
        .Description = "This code property displays the Line Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
      End With
      d.Add(LineStatusCode)

      Dim FulfillStatusCode As New CodePropertyInfo
      With FulfillStatusCode
        .Name = "FulfillStatusCode"
        .ColumnName = "FULFILL_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Fulfill Status"
        .Description = "This code property displays the Fulfill Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
      End With
      d.Add(FulfillStatusCode)

      ' RateStructure and RateCode are the only SUB code properties not flagged required.
      Dim RateStructure As New CodePropertyInfo
      With RateStructure
        .Name = "RateStructure"
        .ColumnName = "RATE_STRUCTURE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Rate Structure"
        .Description = "This code property displays the Rate Structure."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
      End With
      d.Add(RateStructure)

      Dim RateCode As New CodePropertyInfo
      With RateCode
        .Name = "RateCode"
        .ColumnName = "RATE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Rate Code"
        .Description = "This code property displays the Rate Code."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        ' RateCode reads the code type RATE, not RATE_CODE. The Type parameter need not equal the
        ' column name.
        .Parameters.Add(New CodeParameter("Type", "RATE", False))
      End With
      d.Add(RateCode)

      ' QualMethodCode uses the SUB table QUAL_METHOD. Compare QualificationMethodCode further
      ' down.
      Dim QualMethodCode As New CodePropertyInfo
      With QualMethodCode
        .Name = "QualMethodCode"
        .ColumnName = "QUAL_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Qualification Method"
        .Description = "This code property displays the Qualification Method code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "QUAL_METHOD", False))
      End With
      d.Add(QualMethodCode)

      Dim IndustryCode As New CodePropertyInfo
      With IndustryCode
        .Name = "IndustryCode"
        .ColumnName = "INDUSTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Industry"
        .Description = "This code property displays the Industry code as it relates to the subscription recipient."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "INDUSTRY", False))
      End With
      d.Add(IndustryCode)

      Dim CompanySizeCode As New CodePropertyInfo
      With CompanySizeCode
        .Name = "CompanySizeCode"
        .ColumnName = "COMPANY_SIZE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Company Size"
        .Description = "This code property displays the Company Size of the subscription recipient."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "COMPANY_SIZE", False))
      End With
      d.Add(CompanySizeCode)

      Dim JobTitleCode As New CodePropertyInfo
      With JobTitleCode
        .Name = "JobTitleCode"
        .ColumnName = "JOB_TITLE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Title"
        .Description = "This code property displays the Job Title code of the subscription recipient."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "JOB_TITLE", False))
      End With
      d.Add(JobTitleCode)

      Dim JobFunctionCode As New CodePropertyInfo
      With JobFunctionCode
        .Name = "JobFunctionCode"
        .ColumnName = "JOB_FUNCTION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Job Function"
        .Description = "This code property displays the Job Function code of the subscription recipient."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "JOB_FUNCTION", False))
      End With
      d.Add(JobFunctionCode)

      ' SicCode reads code type SIC, while its column is SIC_CODE.
      Dim SicCode As New CodePropertyInfo
      With SicCode
        .Name = "SicCode"
        .ColumnName = "SIC_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "SIC Code"
        .Description = "This code property displays the SIC code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        .Parameters.Add(New CodeParameter("Type", "SIC", False))
      End With
      d.Add(SicCode)

      ' From here on, code properties give only a Type parameter and no Subsystem, unlike the SUB
      ' properties above.
      Dim MarketCode As New CodePropertyInfo
      With MarketCode
        .Name = "MarketCode"
        .ColumnName = "MARKET_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Market Code"
        .Description = "This code property displays the Market code."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "MARKET", False))
      End With
      d.Add(MarketCode)

      Dim OrderLineStatus As New CodePropertyInfo
      With OrderLineStatus
        .Name = "OrderLineStatus"
        .ColumnName = "ORDER_LINE_STATUS"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        ' Shares the caption "Line Status" with LineStatusCode but reads the ORDER_LINE_STATUS
        ' table instead of SUB LINE_STATUS.
        .Caption = "Line Status"
        .Description = "This code property displays the Order Line status."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "ORDER_LINE_STATUS", False))
      End With
      d.Add(OrderLineStatus)

      ' Shares the caption "Qualification Method" with QualMethodCode but reads a different column
      ' and the QUALIFICATION_METHOD table. It is also not required.
      Dim QualificationMethodCode As New CodePropertyInfo
      With QualificationMethodCode
        .Name = "QualificationMethodCode"
        .ColumnName = "QUALIFICATION_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Qualification Method"
        .Description = "This code property displays the Qualification Method code."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "QUALIFICATION_METHOD", False))
      End With
      d.Add(QualificationMethodCode)

      ' QualificationSourceCode and QualificationCode are not flagged required, and neither is in
      ' advanced search.
      Dim QualificationSourceCode As New CodePropertyInfo
      With QualificationSourceCode
        .Name = "QualificationSourceCode"
        .ColumnName = "QUALIFICATION_SOURCE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Qualification Source Type"
        .Description = "This code property displays the Qualification Source code."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "QUALIFICATION_SOURCE", False))
      End With
      d.Add(QualificationSourceCode)

      Dim QualificationCode As New CodePropertyInfo
      With QualificationCode
        .Name = "QualificationCode"
        .ColumnName = "QUALIFICATION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Qualification Type"
        .Description = "This code property displays the Qualification code."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "QUALIFICATION", False))
      End With
      d.Add(QualificationCode)

      ' AddressAnalysisCode and AuditTypeCode are the only Type-only code properties flagged
      ' required other than OrderLineStatus.
      Dim AddressAnalysisCode As New CodePropertyInfo
      With AddressAnalysisCode
        .Name = "AddressAnalysisCode"
        .ColumnName = "ADDRESS_ANALYSIS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Address Analysis"
        .Description = "This code property displays the Address Analysis code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "ADDRESS_ANALYSIS", False))
      End With
      d.Add(AddressAnalysisCode)

      Dim AuditTypeCode As New CodePropertyInfo
      With AuditTypeCode
        .Name = "AuditTypeCode"
        .ColumnName = "AUDIT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Audit Type"
        .Description = "This code property displays the Audit Type code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "AUDIT_TYPE", False))
      End With
      d.Add(AuditTypeCode)

      Dim AuditRegionCode As New CodePropertyInfo
      With AuditRegionCode
        .Name = "AuditRegionCode"
        .ColumnName = "AUDIT_REGION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Audit Region"
        .Description = "This code property displays the Audit Region code."
        ' Besides AuditRegionBreakCode and QualificationMethodCode, this is the only other
        ' property marked for advanced search.
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "AUDIT_REGION", False))
      End With
      d.Add(AuditRegionCode)

      ' AuditRegionSubCode is neither required nor offered in advanced search, unlike
      ' AuditRegionCode above.
      Dim AuditRegionSubCode As New CodePropertyInfo
      With AuditRegionSubCode
        .Name = "AuditRegionSubCode"
        .ColumnName = "AUDIT_REGION_SUB_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Audit Sub-Region"
        .Description = "This code property displays the Audit Region sub-code."
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "AUDIT_REGION_SUB", False))
      End With
      d.Add(AuditRegionSubCode)

      ' Child list of detail rows for each audit stats record. It has no ColumnName because it is
      ' not a column of SUB_AUDIT_STATS. Its rows are linked through the relationship defined
      ' below.
      Dim Details As New ListPropertyInfo
      With Details
        .Name = "Details"
        ' The declared Type is the details interface itself, not an element type.
        .Type = GetType(ISubscriptionAuditStatsDetails)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the details."
        ' IsValueType is False only here, marking Details as the one non-value property in the
        ' schema.
        .IsValueType = False
        ' The target collection interface matches the declared Type.
        .Relationship.TargetCollectionInterface = GetType(ISubscriptionAuditStatsDetails)
        ' MinOccurs 0 lets a record have no detail rows at all.
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Joins parent and child on SubAuditStatsId. The propagation flag sends the parent's value
        ' to the child, so renaming either property or changing the key breaks the link to the
        ' details.
        .Relationship.Add(New RelationshipPair("SubAuditStatsId", "SubAuditStatsId", True, ValuePropogationFlags.PropogateToChild))
        ' ParentChild puts this record on the parent side, matching the PropogateToChild direction
        ' of the pair above.
        .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
        .AccessModifier = AccessModifiers.Read
      End With
      ' Details is added last, after every value and code property, so it is the final entry in
      ' the property order.
      d.Add(Details)

      ' The schema is registered only after all its properties are added, so it is complete when
      ' it is registered.
      Schemas.Add(s)
    End Sub
#End Region
#Region "Property Descriptors"
    ''' <summary>
    ''' Returns the descriptors for the concrete item type that App maps to ISubscriptionAuditStats,
    ''' not for this list. If that type declares a public shared PropertyDescriptors method, its
    ''' result is returned. Otherwise the descriptors come from TypeDescriptor.GetProperties on the
    ''' type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim mi As System.Reflection.MethodInfo
      ' This repeats InitializeClass's lookup for the item interface. As a shared method, it
      ' cannot read _ItemType, so it asks App on every call.
      Dim t As System.Type = App.GetAPITypeForInterface(GetType(ISubscriptionAuditStats))
      ' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base class
      ' of the item type. GetMethod by name expects a single method with that name. Invoke passes
      ' no arguments, so the method found must take no parameters.
      mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' GetMethod returns Nothing when no public shared method of that name exists on t or its
      ' base classes. That is the only case that uses the fallback.
      If mi Is Nothing Then
        ' The fallback asks System.ComponentModel for the descriptors of the type t, not of an
        ' instance.
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      End If
      ' Nothing is passed as the target because the Static flag guarantees a shared method. An
      ' exception thrown inside the invoked method arrives wrapped in TargetInvocationException. A
      ' return value of another type makes CType raise InvalidCastException.
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
#End Region
  End Class
#End Region
End Namespace
