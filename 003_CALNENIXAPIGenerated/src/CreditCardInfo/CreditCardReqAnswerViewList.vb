' Presents the rows of the CCP_REQ_ANS_VW database view as a bindable, serializable collection of
' ICreditCardReqAnswerView items, built on the framework's BusinessObjectCollection.
' InitializeClass records the list and item interfaces and resolves each one to a concrete type
' through [Global].App.GetAPITypeForInterface. InitializeSchema names its schema after that list
' interface and describes every exposed value: view columns, a receipt-type code lookup, a
' customer relationship and several properties with no column. Fill by id narrows the base filter
' to one CreditCardReqAnswerId and then runs the base Fill. The typed collection members cast
' between the item interface and IBusinessObject around base calls. A shared helper gives
' data-binding code the item type's property descriptors without needing an instance.
Imports CALNENIX.API.CreditCardInfo

Namespace CreditCardInfo

  ''' <summary>
  ''' SerializableAttribute lets the runtime serialize instances, which is why the SerializationInfo
  ''' constructor further down must exist. ListBindable and Bindable are component-model hints that
  ''' designers and binding code read to treat the list as a data source. Description supplies the
  ''' display text for the type.
  ''' </summary>
  <Global.System.SerializableAttribute()> _
  <Global.System.ComponentModel.ListBindable(True)> _
  <Global.System.ComponentModel.Bindable(True)> _
  <Global.System.ComponentModel.Description("A collection of Credit Card Req Answer View objects")> _
  Public Class CreditCardReqAnswerViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements ICreditCardReqAnswerViewList
    ''' <summary>
    ''' Adds no work beyond the base call, so any setup that happens on construction comes from the
    ''' base constructor.
    ''' </summary>
    Public Sub New()
      ' Runs the parameterless base constructor, leaving Name and the parent to whatever defaults
      ' the base gives them.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Both ids go to the base unchanged and are not read anywhere in this class, so any effect
    ''' they have on later fills lives in the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Items or lists built through this constructor keep the given name and parent.
    ''' InitializeClass does not overwrite a non-empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization uses this signature. Keep it while the class carries the Serializable
    ''' attribute and the base restores state from SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Overrides a base hook and fills in two interface/type pairs: list interface with list type,
    ''' and item interface with item type. Other members read these fields later. Me.Name is tested
    ''' only through its Length, so Name must hold a string, possibly empty, when this runs; Nothing
    ''' would throw on the Length call. Example: a list built with the name "Answers" keeps it, and
    ''' a list whose Name is "" ends up named "CreditCardReqAnswerViewList".
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name passed to the Name/ParentObject constructor is kept. The default applies only when
      ' no name was given.
      If (Me.Name.Length = 0) Then
        Me.Name = "CreditCardReqAnswerViewList"
      End If
      ' CALNENIXNamespace is a base member. It is set to the CreditCardInfo member of
      ' NamespaceEnum, which matches the namespace this class is declared in.
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CreditCardInfo
      ' _ListInterface is the interface this class itself implements. Setting it to any other
      ' interface would make the resolved _ListType and the schema name describe a list this class
      ' is not.
      _ListInterface = GetType(ICreditCardReqAnswerViewList)
      ' Global is a Visual Basic keyword, so the brackets turn it into an ordinary identifier and
      ' App is reached through a member named Global. Elsewhere in this file, Global. without
      ' brackets is the root namespace qualifier. The concrete type registered for the list
      ' interface is stored in _ListType.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      ' This is the same interface the indexer, Add, AddNew, CreateNew and Remove cast to. If it
      ' changed without them, _ItemType would disagree with those casts.
      _ItemInterface = GetType(ICreditCardReqAnswerView)
      ' Same rule for items: the item interface must be assigned before the lookup. Creation and
      ' casting of items rely on the concrete type resolved here.
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "Collection Methods"

    ''' <summary>
    ''' Default makes list(i) shorthand for this property, so list(0) returns the first element
    ''' typed as ICreditCardReqAnswerView. The property reads Me.Items directly and does not go
    ''' through a base indexer. Example: with three items, indices 0, 1 and 2 return items, while 3
    ''' or -1 fall through to Nothing. The And operator evaluates both comparisons, which does no
    ''' harm here because neither one has side effects.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ICreditCardReqAnswerView
      Get
        ' An index below 0 or at or past Count returns Nothing instead of throwing. Callers must
        ' test the result for Nothing before using it.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' CType throws InvalidCastException if an element held in Items does not implement
          ' ICreditCardReqAnswerView. The range check guards only the index, not the element's
          ' type.
          Return CType(Me.Items(nIndex), ICreditCardReqAnswerView)
        End If
        ' Reached for every index on an empty list as well as for out-of-range indices on a filled
        ' one.
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Fills the list with the rows whose CreditCardReqAnswerId equals the given value. Any filter
    ''' set before the call is discarded.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CreditCardReqAnswerId As Long)
      ' The filter is cleared first so criteria left over from an earlier fill are not combined
      ' with the id. Without the reset, two successive calls could add conditions that narrow the
      ' result to nothing.
      MyBase.Filter.Reset()
      ' The key string is the Name given to the id property in InitializeSchema, not its
      ' ColumnName CCP_REQ_ANS_ID, so keep the two Names identical. Example: Fill(1001) clears the
      ' filter, adds CreditCardReqAnswerId = 1001 as the only criterion, and then runs the
      ' parameterless Fill.
      MyBase.Filter.Add("CreditCardReqAnswerId", CreditCardReqAnswerId)
      ' The parameterless Fill runs with the filter built above. Because the id is key position 1,
      ' a fill by id normally yields at most one row.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an item and returns the index computed from the count after the add.
    ''' </summary>
    Public Function Add(ByVal Item As ICreditCardReqAnswerView) As Integer Implements ICreditCardReqAnswerViewList.Add
      ' CType from one interface to another throws InvalidCastException at run time if the object
      ' does not also implement IBusinessObject. A Nothing argument passes the cast unchanged.
      MyBase.Add(CType(Item, Core.IBusinessObject))
      ' The returned index is Count - 1 taken after the add. It matches the new item's position
      ' only when the base appends to the end of the list.
      Return MyBase.Count - 1
    End Function

    ''' <summary>
    ''' Returns the base AddNew result typed as the item interface. The cast throws if the created
    ''' object does not implement ICreditCardReqAnswerView.
    ''' </summary>
    Public Overloads Function AddNew() As ICreditCardReqAnswerView
      ' MyBase.AddNew is called without parentheses, which Visual Basic allows for a member that
      ' takes no arguments. Overloads hides only the base member with the same signature. Unlike
      ' CreateNew, this path relies on the base's add-new logic, and no IsNewObjectFlag is set
      ' here.
      Return CType(MyBase.AddNew, ICreditCardReqAnswerView)
    End Function

    ''' <summary>
    ''' Creates an item flagged as new without adding it through this class.
    ''' </summary>
    Public Function CreateNew() As ICreditCardReqAnswerView
      ' This method builds an item through the base and does not call Add itself. It flags the
      ' item as new before returning it.
      Dim oCreditCardReqAnswerView As Core.IBusinessObject = MyBase.BaseCreateNew()
      ' The new-object flag is set on the item before it is handed out, so later code can tell it
      ' apart from a record read from the view.
      oCreditCardReqAnswerView.IsNewObjectFlag = True
      ' The flag assigned above is already on the object when this cast runs. The cast throws if
      ' BaseCreateNew returned an object that does not implement ICreditCardReqAnswerView.
      Return CType(oCreditCardReqAnswerView, ICreditCardReqAnswerView)
    End Function

    ''' <summary>
    ''' Removes the given item through the base collection after casting it to IBusinessObject.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICreditCardReqAnswerView)
      ' The same cast rule applies here. An item that does not implement IBusinessObject fails
      ' before the base Remove is reached.
      MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

#Region " Shared Helper methods (PropertyDescriptors) "

    ''' <summary>
    ''' Returns the property descriptors of the item type resolved from ICreditCardReqAnswerView. A
    ''' static PropertyDescriptors method on that type takes precedence over the standard
    ''' descriptors.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' Because the method is Shared, it cannot read the instance field _ItemType, so it repeats
      ' the interface-to-type lookup from InitializeClass on every call. Callers therefore get the
      ' same resolved type an instance would use, without creating a list.
      Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(ICreditCardReqAnswerView))
      ' GetMethod with a name and flags throws AmbiguousMatchException if the item type exposes
      ' more than one public static PropertyDescriptors overload. The Invoke below passes no
      ' arguments, so the matching method must take none.
      Dim oMethod As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' FlattenHierarchy also makes public static methods declared on base classes of the item
      ' type visible, so an inherited PropertyDescriptors counts as found. Nothing here means no
      ' public static member of that name exists anywhere in the item type's hierarchy.
      If oMethod Is Nothing Then
        ' This is the fallback used when the item type has no static PropertyDescriptors method.
        ' The standard component-model descriptors of the resolved type are returned instead.
        Return Global.System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' The method is static, so the target passed to Invoke is Nothing. Its result is cast with
        ' CType, so a return of any other type throws.
        Return CType(oMethod.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function


#End Region

#End Region

    ''' <summary>
    ''' Declares every column, caption, limit and lookup of a credit card request answer record.
    ''' Property names declared here are the keys used by Fill and by the customer relationship.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' A new schema is built on every call, and it is registered only at the end of the method,
      ' after all properties are configured.
      Dim oSchema As Core.ISchema = New Core.Schema
      ' Each .Add at this nesting level binds to oSchema. Inside a nested With block the leading
      ' dot refers to that property info instead. Each property's .Add(...) must therefore stay
      ' after its own End With, or the call would bind to the property info rather than the
      ' schema.
      With oSchema
        ' The schema is named after the list interface's full name. It therefore depends on
        ' _ListInterface having been set in InitializeClass before this runs.
        .Name = _ListInterface.FullName
        ' ItemCaption holds the singular display text for one row. The schema Name set just above
        ' is built from the interface, not from this caption.
        .ItemCaption = "Credit Card Req Answer View"
        ' TableName is the view name. Every ColumnName below is a column of CCP_REQ_ANS_VW, while
        ' each Name is the key that code such as Fill's filter uses to reach the property.
        .TableName = "CCP_REQ_ANS_VW"
        ' The schema targets a view, and every property below is declared ReadOnly_Property. Keep
        ' new properties read-only while the object type stays a view.
        .DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

        ' Every block after this one follows the same pattern: a PropertyInfo subclass matching
        ' the value's .NET type, then Name as the property key and ColumnName as the view column,
        ' then caption, description, limits and a TypeRef. TypeRef strings are shared across
        ' properties, for example NUMERIC_ID on several twelve-digit numbers, and a shared TypeRef
        ' does not fix the limits by itself.
        Dim oCreditCardReqAnswerId As New CALNENIX.API.Core.LongValuePropertyInfo
        With oCreditCardReqAnswerId
          .Name = "CreditCardReqAnswerId"
          .ColumnName = "CCP_REQ_ANS_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Credit Card Req Answer ID"
          .Description = "This value property displays the credit card request Answer ID."
          .IsValueType = True
          ' The id is auto-numbered and generated upfront. The range 0 to 999,999,999,999 allows
          ' at most twelve digits, which fits in a Long.
          .IsAutoNumbered = True
          ' Upfront generation means the id exists before the record is stored, so code can rely
          ' on it once the item is created.
          .IsNumberGeneratedUpfront = True
          .IsRequired = True
          ' KeyPosition is set on this property and on no other in the schema, so
          ' CreditCardReqAnswerId is the only key column. IsAutoNumbered and
          ' IsNumberGeneratedUpfront also appear nowhere else.
          .KeyPosition = 1
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oCreditCardReqAnswerId)

        ' OrganizationId and OrganizationUnitId are both required, uppercase, limited to 8
        ' characters and share the TypeRef ORG. Their columns ORG_ID and ORG_UNIT_ID are the same
        ' names that the ReceiptTypeCode lookup parameters pass, so renaming a column here means
        ' checking those parameters too.
        Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Organization"
          .Description = "This value property displays the organization ID."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "ORG"
        End With
        .Add(oOrganizationId)

        Dim oOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Org Unit"
          .Description = "This value property displays the Org Unit ID."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "ORG"
        End With
        .Add(oOrganizationUnitId)

        ' Requester, AddedBy and ChangedBy share the USER_ID TypeRef, a 20-character limit and
        ' uppercase capitalization. Requester and AddedBy are required; ChangedBy is not.
        Dim oRequester As New CALNENIX.API.Core.StringValuePropertyInfo
        With oRequester
          .Name = "Requester"
          .ColumnName = "REQUESTER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Requester"
          .Description = "Thie value property displays the requester."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "USER_ID"
        End With
        .Add(oRequester)

        ' The Name MasterCustomerId is used on both sides of the first Customer relationship pair
        ' near the end of this method. Renaming it here has to be mirrored in that pair.
        Dim oMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oMasterCustomerId
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Payor ID"
          .Description = "This value property displays the payor ID."
          .IsValueType = True
          ' The length limit is read from a runtime parameter rather than fixed here, so it
          ' follows that setting. Left padding with '0' means a value of 1234 under a length of 8
          ' reads as 00001234.
          .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          ' An empty prefix means the padded value carries no text ahead of the zeros.
          .PaddingPrefix = ""
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(oMasterCustomerId)

        ' IntegerValuePropertyInfo pairs with the Integer type here. SubCustomerId is the second
        ' key of the Customer relationship, alongside MasterCustomerId.
        Dim oSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With oSubCustomerId
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Sub ID"
          .Description = "This value property displays the subcustomer ID."
          .IsValueType = True
          .MinValue = 0
          ' Sub ids range from 0 to 999, at most three digits.
          .MaxValue = 999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(oSubCustomerId)

        ' Address1 and PostalCode are optional text fields, limited to 80 and 15 characters, and
        ' neither sets a Capitalization rule.
        Dim oAddress1 As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAddress1
          .Name = "Address1"
          .ColumnName = "ADDRESS_1"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Address"
          .Description = "This value property displays the street address."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "ADDRESS_LINE"
        End With
        .Add(oAddress1)

        Dim oPostalCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPostalCode
          .Name = "PostalCode"
          .ColumnName = "POSTAL_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Postal Code"
          .Description = "This value property displays the postal code."
          .IsValueType = True
          .MaxLength = 15
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "POSTAL_CODE"
        End With
        .Add(oPostalCode)

        ' Batch is a String of up to 10 uppercase characters, not a number, even though its
        ' description calls it a batch number. Its values therefore compare as text, and leading
        ' zeros stay significant.
        Dim oBatch As New CALNENIX.API.Core.StringValuePropertyInfo
        With oBatch
          .Name = "Batch"
          .ColumnName = "BATCH"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Batch"
          .Description = "This value property displays the batch number."
          .IsValueType = True
          .MaxLength = 10
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "BATCH_ID"
        End With
        .Add(oBatch)

        ' System.Int64 is the same type as the Long used for the id. The two spellings are
        ' interchangeable in these Type assignments.
        Dim oReceiptNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oReceiptNumber
          .Name = "ReceiptNumber"
          .ColumnName = "RECEIPT_NO"
          .Type = GetType(System.Int64)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Receipt Number"
          .Description = "This value property displays the receipt number."
          .IsValueType = True
          .IsRequired = True
          .MinValue = 0
          ' Receipt numbers are required and limited to 0 to 999,999,999,999, the same range as
          ' the id.
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oReceiptNumber)

        ' VoucherNumberString, declared near the end without a column, is the text counterpart of
        ' this numeric value.
        Dim oVoucherNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oVoucherNumber
          .Name = "VoucherNumber"
          .ColumnName = "VOUCHER_NO"
          .Type = GetType(System.Int64)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Voucher Number"
          .Description = "This value property displays the voucher number."
          .IsValueType = True
          .MinValue = 0
          ' Voucher numbers share the twelve-digit range but are not required, unlike receipt
          ' numbers.
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oVoucherNumber)

        ' CCAcctNumber is required but sets no MaxLength, whereas NewCCAcctNumber is limited to
        ' 50. PartialCCAccountNumber and OriginalCCAcctNumber share its CREDIT_CARD_NUMBER
        ' TypeRef.
        Dim oCCAcctNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCAcctNumber
          .Name = "CCAcctNumber"
          .ColumnName = "CC_ACCT_NO"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Credit Card Number"
          .Description = "This value property displays the credit card account number."
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        .Add(oCCAcctNumber)

        ' Every date property in this schema is built the same way: a DateValuePropertyInfo with
        ' GetType(DateTime) and the lowercase TypeRef "datetime".
        Dim oCCExpirationDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With oCCExpirationDate
          .Name = "CCExpirationDate"
          .ColumnName = "CC_EXP_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Expiration Date"
          .Description = "This value property displays the credit card expiration date."
          .IsValueType = True
          ' Expiration date and request timestamp are the only required dates in this schema.
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oCCExpirationDate)

        ' CurrencyCode is required and limited to 6 characters. Unlike State, CountryCode and the
        ' other uppercase codes, it sets no Capitalization rule.
        Dim oCurrencyCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCurrencyCode
          .Name = "CurrencyCode"
          .ColumnName = "CURRENCY_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Currency"
          .Description = "This value property displays the currency code."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 6
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CURRENCY"
        End With
        .Add(oCurrencyCode)

        Dim oActualAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oActualAmount
          .Name = "ActualAmount"
          .ColumnName = "ACTUAL_AMOUNT"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Actual Amount"
          .Description = "This value property displays the actual amount."
          .IsValueType = True
          .IsRequired = True
          .MinValue = 0
          ' The D suffix makes this a Decimal literal, so no Double rounding occurs. The limit
          ' allows thirteen integer digits and two decimals, and with MinValue 0 a negative amount
          ' is out of range.
          .MaxValue = 9999999999999.99D
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "AMOUNT"
        End With
        .Add(oActualAmount)

        Dim oBaseAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oBaseAmount
          .Name = "BaseAmount"
          .ColumnName = "BASE_AMOUNT"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Base Amount"
          .Description = "This value property displays the base amount."
          .IsValueType = True
          .IsRequired = True
          .MinValue = 0
          ' The base amount uses the same 0 to 9,999,999,999,999.99 range as the actual amount.
          ' Changing one limit without the other lets the two amounts accept different ranges.
          .MaxValue = 9999999999999.99D
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "AMOUNT"
        End With
        .Add(oBaseAmount)

        ' MerchantId is required with a 30-character limit. Like many free-text fields here, it
        ' uses the generic TypeRef "varchar" rather than a named domain.
        Dim oMerchantId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oMerchantId
          .Name = "MerchantId"
          .ColumnName = "MERCHANT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Merchant ID"
          .Description = "This value property displays the merchant ID."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 30
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oMerchantId)

        ' Application is required, uppercase and limited to 12 characters, and it is the only
        ' property with the APPLICATION_CODE TypeRef.
        Dim oApplication As New CALNENIX.API.Core.StringValuePropertyInfo
        With oApplication
          .Name = "Application"
          .ColumnName = "APPLICATION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Application"
          .Description = "This value property displays the application."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 12
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "APPLICATION_CODE"
        End With
        .Add(oApplication)

        Dim oComments As New CALNENIX.API.Core.StringValuePropertyInfo
        With oComments
          .Name = "Comments"
          .ColumnName = "COMMENTS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Comments"
          .Description = "This value property displays any comments."
          .IsValueType = True
          ' Comments are limited to 21 characters.
          .MaxLength = 21
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oComments)

        Dim oReqTimestamp As New CALNENIX.API.Core.DateValuePropertyInfo
        With oReqTimestamp
          .Name = "ReqTimestamp"
          .ColumnName = "REQ_TIMESTAMP"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Requirement Timestamp"
          .Description = "This value property displays the request for a timestamp."
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oReqTimestamp)

        ' AnswerTimestamp and ReqStatusDate are optional. A row can therefore carry a required
        ' request timestamp with no answer timestamp and no status date.
        Dim oAnswerTimestamp As New CALNENIX.API.Core.DateValuePropertyInfo
        With oAnswerTimestamp
          .Name = "AnswerTimestamp"
          .ColumnName = "ANS_TIMESTAMP"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Answer Timestamp"
          .Description = "This value property displays the answer to the request of a timestamp."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oAnswerTimestamp)

        Dim oReqStatusDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With oReqStatusDate
          .Name = "ReqStatusDate"
          .ColumnName = "REQ_STATUS_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Status Date"
          .Description = "This value property displays the request status date."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oReqStatusDate)

        Dim oLogMessage As New CALNENIX.API.Core.StringValuePropertyInfo
        With oLogMessage
          .Name = "LogMessage"
          .ColumnName = "LOG_MESSAGE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Log Message"
          .Description = "This value property displays the log message."
          .IsValueType = True
          ' Log and response messages allow up to 2000 characters, the longest limits declared in
          ' this schema.
          .MaxLength = 2000
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(oLogMessage)

        ' The LONG_DESCRIPTION TypeRef does not fix a length in this schema. RejectReason limits
        ' it to 40 characters, NewRequestToken to 255, and RequestToken and OriginalRequestToken
        ' set no limit.
        Dim oRejectReason As New CALNENIX.API.Core.StringValuePropertyInfo
        With oRejectReason
          .Name = "RejectReason"
          .ColumnName = "REJECT_REASON"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Reject Reason"
          .Description = "This value property displays the reject reason."
          .IsValueType = True
          .MaxLength = 40
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(oRejectReason)

        ' CCAuthorization is limited to 20 characters. AuthReference and OriginalAuthReference,
        ' declared nearby, set no MaxLength at all.
        Dim oCCAuthorization As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCAuthorization
          .Name = "CCAuthorization"
          .ColumnName = "CC_AUTHORIZATION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Authorization"
          .Description = "This value property displays the credit card authorization."
          .IsValueType = True
          .MaxLength = 20
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCCAuthorization)

        Dim oAuthReference As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAuthReference
          .Name = "AuthReference"
          .ColumnName = "AUTH_REFERENCE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Authorization Reference"
          .Description = "This value property displays the authorization reference."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oAuthReference)

        Dim oSettlementNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oSettlementNumber
          .Name = "SettlementNumber"
          .ColumnName = "SETTLEMENT_NO"
          .Type = GetType(System.Int64)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Settlement Number"
          .Description = "This value property displays the settlement number."
          .IsValueType = True
          ' This is the only numeric range in this schema that allows negative values:
          ' -999,999,999,999 to 999,999,999,999. Every other range shown starts at 0.
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oSettlementNumber)

        ' Boolean flags use BooleanValuePropertyInfo with TypeRef YES_NO. This flag and
        ' PrepaidCardFlag set no DefaultValue, while ApprovedFlag and HasMatchingReceiptFlag
        ' default to False.
        Dim oIcvFileMovedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With oIcvFileMovedFlag
          .Name = "IcvFileMovedFlag"
          .ColumnName = "ICV_FILE_MOVED_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "ICV File Moved"
          .Description = "This value property allows for the setting of the ICV File Moved flag."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "YES_NO"
        End With
        .Add(oIcvFileMovedFlag)

        ' PccTransactionId is text limited to 10 characters, not a numeric type, even though its
        ' caption calls it a number.
        Dim oPccTransactionId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPccTransactionId
          .Name = "PccTransactionId"
          .ColumnName = "PCC_TXN_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "PCC Txn Number"
          .Description = "This value property displays the PCC transaction ID."
          .IsValueType = True
          .MaxLength = 10
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oPccTransactionId)

        ' ItemNumber uses the same 0 to 999,999,999,999 range as the id and receipt number but is
        ' not required.
        Dim oItemNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oItemNumber
          .Name = "ItemNumber"
          .ColumnName = "ITEM_NUMBER"
          .Type = GetType(System.Int64)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Item Number"
          .Description = "This value property displays the item number."
          .IsValueType = True
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oItemNumber)

        ' This is the only property given a DatabaseFillPriority (Medium); every other property
        ' leaves it unset. It also shares the NUMERIC_ID TypeRef but, unlike the others with that
        ' TypeRef, sets no MinValue or MaxValue.
        Dim oOriginalReceiptNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With oOriginalReceiptNumber
          .Name = "OriginalReceiptNumber"
          .ColumnName = "ORIGINAL_RECEIPT_NO"
          .Type = GetType(System.Int64)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Receipt Number"
          .Description = "This value property displays the confirmation number."
          .IsValueType = True
          .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oOriginalReceiptNumber)

        ' AddedBy, AddedOn, ChangedBy and ChangedOn map to the audit columns ADDOPER, ADDDATE,
        ' MODOPER and MODDATE. Of the four, only AddedBy is required.
        Dim oAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAddedBy
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Added by"
          .Description = "This value property displays the name of the person who added the record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "USER_ID"
        End With
        .Add(oAddedBy)

        Dim oAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With oAddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Added on"
          .Description = "This value property displays the date the record was added."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oAddedOn)

        Dim oChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With oChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Modified by"
          .Description = "This value property displays the name of the person who last modified the record."
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "USER_ID"
        End With
        .Add(oChangedBy)

        Dim oChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With oChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Modified on"
          .Description = "This value property displays the date the record was last modified."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oChangedOn)

        ' ConcurrencyId is read-only like every property in this schema. No other property uses
        ' the CONCURRENCY_ID TypeRef.
        Dim oConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With oConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Concurrency ID"
          .Description = "This value properrty displays the concurrency ID."
          .IsValueType = True
          .MinValue = 0
          ' The concurrency id shares the twelve-digit range starting at 0.
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(oConcurrencyId)

        ' DeferredCCAuthExpDate is optional, like every date property here except CCExpirationDate
        ' and ReqTimestamp.
        Dim oDeferredCCAuthExpDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With oDeferredCCAuthExpDate
          .Name = "DeferredCCAuthExpDate"
          .ColumnName = "DEFERRED_CC_AUTH_EXP_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Deferred Auth Exp Date"
          .Description = "This value property displays the deferred credit card authorization expiration date."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oDeferredCCAuthExpDate)

        ' The Approved property near the end of the schema has no column and exposes this flag as
        ' a String.
        Dim oApprovedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With oApprovedFlag
          .Name = "ApprovedFlag"
          .ColumnName = "APPROVED_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Approved"
          ' This flag defaults to False when no value has been set.
          .Description = "This valuie property allows for the setting of the Approved flag."
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "YES_NO"
        End With
        .Add(oApprovedFlag)

        Dim oOriginalAuthReference As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOriginalAuthReference
          .Name = "OriginalAuthReference"
          .ColumnName = "ORIGINAL_AUTH_REFERENCE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Authorization"
          .Description = "This value property displays the original authorization reference."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oOriginalAuthReference)

        ' ReqTypeCode and ReqStatusCode are declared with identical settings apart from their
        ' names and columns, and both use the CODE_CODE TypeRef.
        Dim oReqTypeCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oReqTypeCode
          .Name = "ReqTypeCode"
          .ColumnName = "REQ_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Request Type"
          .Description = "This value property displays the request type code."
          .IsValueType = True
          .IsRequired = True
          ' Request type and status codes are required and uppercase, with no declared MaxLength.
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oReqTypeCode)

        Dim oReqStatusCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oReqStatusCode
          .Name = "ReqStatusCode"
          .ColumnName = "REQ_STATUS_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Request Status"
          .Description = "This vallue property displays the request status code."
          .IsValueType = True
          .IsRequired = True
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oReqStatusCode)

        ' CCName is limited to 80 characters under the FULL_NAME TypeRef. FirstName and LastName,
        ' declared further down, are separate columns limited to 40 and 60.
        Dim oCCName As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCName
          .Name = "CCName"
          .ColumnName = "CC_NAME"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Name"
          .Description = "This value property displays the credit card name."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "FULL_NAME"
        End With
        .Add(oCCName)

        Dim oCity As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCity
          .Name = "City"
          .ColumnName = "CITY"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "City"
          .Description = "This value property displays the credit card owner's city."
          .IsValueType = True
          ' City and LastName are the only properties using proper case; codes and user ids use
          ' uppercase.
          .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(oCity)

        ' State and CountryCode are uppercase and set no MaxLength. CountryDescription, which
        ' follows them, is limited to 40 characters and sets no capitalization.
        Dim oState As New CALNENIX.API.Core.StringValuePropertyInfo
        With oState
          .Name = "State"
          .ColumnName = "STATE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "State"
          .Description = "This value property displays the credit card owner's state."
          .IsValueType = True
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "STATE_CODE"
        End With
        .Add(oState)

        Dim oCountryCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCountryCode
          .Name = "CountryCode"
          .ColumnName = "COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Country"
          .Description = "This value property displays the credit card owner's country code."
          .IsValueType = True
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "COUNTRY_CODE"
        End With
        .Add(oCountryCode)

        Dim oCountryDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCountryDescription
          .Name = "CountryDescription"
          .ColumnName = "COUNTRY_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Country Description"
          .Description = "This value property displays the country's description."
          .IsValueType = True
          .MaxLength = 40
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCountryDescription)

        ' FirstName sets no Capitalization rule, while LastName uses Proper. The two name parts
        ' can therefore be cased differently when the rules apply.
        Dim oFirstName As New CALNENIX.API.Core.StringValuePropertyInfo
        With oFirstName
          .Name = "FirstName"
          .ColumnName = "FIRST_NAME"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "First Name"
          .Description = "This value property displays the name of the credit card owner."
          .IsValueType = True
          .MaxLength = 40
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oFirstName)

        Dim oLastName As New CALNENIX.API.Core.StringValuePropertyInfo
        With oLastName
          .Name = "LastName"
          .ColumnName = "LAST_NAME"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Last Name"
          .Description = "This value property displays the last name of the credit card owner."
          .IsValueType = True
          .MaxLength = 60
          .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "LAST_NAME"
        End With
        .Add(oLastName)

        Dim oHomePhone As New CALNENIX.API.Core.StringValuePropertyInfo
        With oHomePhone
          .Name = "HomePhone"
          .ColumnName = "HOME_PHONE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Home Phone"
          .Description = "This value property displays the credit card owner's home phone number."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "PHONE_NUMBER"
        End With
        .Add(oHomePhone)

        Dim oEmailAddress As New CALNENIX.API.Core.StringValuePropertyInfo
        With oEmailAddress
          .Name = "EmailAddress"
          .ColumnName = "EMAIL_ADDRESS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Email Address"
          .Description = "This value property displays the credit card owner's email address."
          .IsValueType = True
          .ValidationExpression = "^.+@[\w-]+\.\w+"
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "EMAIL_ADDRESS"
        End With
        .Add(oEmailAddress)

        ' CustomerIpAddress is stored as text limited to 30 characters. No ValidationExpression or
        ' other format check is declared for it here.
        Dim oCustomerIpAddress As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCustomerIpAddress
          .Name = "CustomerIpAddress"
          .ColumnName = "CUSTOMER_IP_ADDRESS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Customer IP Address"
          .Description = "This value property displays the customer's IP address."
          .IsValueType = True
          .MaxLength = 30
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "PHONE_NUMBER"
        End With
        .Add(oCustomerIpAddress)

        ' PartialCCAccountNumber sets no MaxLength and is not required, unlike CCAcctNumber.
        Dim oPartialCCAccountNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPartialCCAccountNumber
          .Name = "PartialCCAccountNumber"
          .ColumnName = "PARTIAL_CC_ACCT_NO"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Partial CC Account Number"
          .Description = "This value property displays the partial credit card account number."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        .Add(oPartialCCAccountNumber)

        ' GetType(Int32) names the same type as the Integer used for SubCustomerId.
        ' CCIssuerNumberString, near the end, is the text form of this value and has no column.
        Dim oCCIssuerNumber As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With oCCIssuerNumber
          .Name = "CCIssuerNumber"
          .ColumnName = "CC_ISSUER_NO"
          .Type = GetType(Int32)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Issuer Number"
          .Description = "This value property displays the credit card's issuer number."
          .IsValueType = True
          .MinValue = 0
          ' Issuer numbers range from 0 to 99, at most two digits.
          .MaxValue = 99
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "numeric"
        End With
        .Add(oCCIssuerNumber)

        ' PaymentHandler is limited to 30 characters, the same limit MerchantId uses.
        Dim oPaymentHandler As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPaymentHandler
          .Name = "PaymentHandler"
          .ColumnName = "PAYMENT_HANDLER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Payment Handler"
          .Description = "This value property displays the payment handler name."
          .IsValueType = True
          .MaxLength = 30
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oPaymentHandler)

        ' CCStartDate is optional, while the expiration date declared earlier is required.
        Dim oCCStartDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With oCCStartDate
          .Name = "CCStartDate"
          .ColumnName = "CC_START_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Begin Date"
          .Description = "This value property displays the credit card's begin date."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oCCStartDate)

        Dim oAVSResult As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAVSResult
          .Name = "AVSResult"
          .ColumnName = "AVS_RESULT"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "AVS Result"
          .Description = "This value property displays the AVS result."
          .IsValueType = True
          ' AVS, CVV and ZIP results are each limited to 5 characters.
          .MaxLength = 5
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oAVSResult)

        Dim oCvvResult As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCvvResult
          .Name = "CvvResult"
          .ColumnName = "CVV_RESULT"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "CVV Result"
          .Description = "This value property displays the CVV result."
          .IsValueType = True
          .MaxLength = 5
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCvvResult)

        ' ErrorCode is limited to 10 characters and sets no Capitalization rule. ResponseCode and
        ' ProcessorResponseCode are uppercase and allow 24.
        Dim oErrorCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oErrorCode
          .Name = "ErrorCode"
          .ColumnName = "ERROR_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Error Code"
          .Description = "This value property displays the error code."
          .IsValueType = True
          .MaxLength = 10
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oErrorCode)

        Dim oRequestToken As New CALNENIX.API.Core.StringValuePropertyInfo
        With oRequestToken
          .Name = "RequestToken"
          .ColumnName = "REQUEST_TOKEN"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Request Token"
          .Description = "Thie value property displays the request token."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(oRequestToken)

        Dim oOriginalRequestToken As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOriginalRequestToken
          .Name = "OriginalRequestToken"
          .ColumnName = "ORIGINAL_REQUEST_TOKEN"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Request Token"
          .Description = "This value property displays the original request token."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(oOriginalRequestToken)

        Dim oOriginalReqTypeCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOriginalReqTypeCode
          .Name = "OriginalReqTypeCode"
          .ColumnName = "ORIGINAL_REQ_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Request Type"
          .Description = "This value property displays the original request type."
          .IsValueType = True
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          ' The original request type is uppercase like ReqTypeCode but is not required.
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oOriginalReqTypeCode)

        ' The processor and plain response codes are both uppercase 24-character CODE_CODE
        ' strings. Each is paired with a message of up to 2000 characters declared right after it.
        Dim oProcessorResponseCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oProcessorResponseCode
          .Name = "ProcessorResponseCode"
          .ColumnName = "PROCESSOR_RESPONSE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Processor Response Code"
          .Description = "Thie value property displays the request processor response code."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oProcessorResponseCode)

        Dim oProcessorResponseMessage As New CALNENIX.API.Core.StringValuePropertyInfo
        With oProcessorResponseMessage
          .Name = "ProcessorResponseMessage"
          .ColumnName = "PROCESSOR_RESPONSE_MESSAGE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Processor Response Message"
          .Description = "Thie value property displays the request processor response message."
          .IsValueType = True
          .MaxLength = 2000
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(oProcessorResponseMessage)

        Dim oResponseCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With oResponseCode
          .Name = "ResponseCode"
          .ColumnName = "RESPONSE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Response Code"
          .Description = "Thie value property displays the request response code."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oResponseCode)

        Dim oResponseMessage As New CALNENIX.API.Core.StringValuePropertyInfo
        With oResponseMessage
          .Name = "ResponseMessage"
          .ColumnName = "RESPONSE_MESSAGE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Response Message"
          .Description = "Thie value property displays the request response message."
          .IsValueType = True
          .MaxLength = 2000
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(oResponseMessage)

        Dim oZipResult As New CALNENIX.API.Core.StringValuePropertyInfo
        With oZipResult
          .Name = "ZipResult"
          .ColumnName = "ZIP_RESULT"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Zip Result"
          .Description = "This value property displays the ZIP result."
          .IsValueType = True
          .MaxLength = 5
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oZipResult)

        Dim oCCBillingDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCBillingDescription
          .Name = "CCBillingDescription"
          .ColumnName = "CREDIT_CARD_BILLING_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Billing Description"
          .Description = "This value property displays the credit card billing description"
          .IsValueType = True
          .MaxLength = 25
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCCBillingDescription)

        Dim oCCPhoneBillingDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCPhoneBillingDescription
          .Name = "CCPhoneBillingDescription"
          .ColumnName = "CREDIT_CARD_PHONE_BILLING_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Phone"
          .Description = "This value property displays phone for credit card billing description"
          .IsValueType = True
          ' Phone and URL billing descriptions are each limited to 13 characters; the main billing
          ' description allows 25 and the city 35.
          .MaxLength = 13
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCCPhoneBillingDescription)

        Dim oCCURLBillingDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCURLBillingDescription
          .Name = "CCURLBillingDescription"
          .ColumnName = "CREDIT_CARD_URL_BILLING_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "URL"
          .Description = "This value property displays url for credit card billing description"
          .IsValueType = True
          .MaxLength = 13
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCCURLBillingDescription)

        Dim oCCCityBillingDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCCityBillingDescription
          .Name = "CCCityBillingDescription"
          .ColumnName = "CREDIT_CARD_CITY_BILLING_DESCR"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "City"
          .Description = "This value property displays the city for credit card billing description"
          .IsValueType = True
          .MaxLength = 35
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
        End With
        .Add(oCCCityBillingDescription)

        ' OriginalAcutalAmount is an optional Decimal on the AMOUNT TypeRef. It is mapped to the
        ' ORIGINAL_ACTUAL_AMOUNT column.
        Dim oOriginalAcutalAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With oOriginalAcutalAmount
          .Name = "OriginalAcutalAmount"
          .ColumnName = "ORIGINAL_ACTUAL_AMOUNT"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Acutal Amount"
          .Description = "This value property displays the original actual amount."
          .IsValueType = True
          .MinValue = 0
          ' The same amount range applies here, but this amount is not required, unlike the actual
          ' and base amounts.
          .MaxValue = 9999999999999.99D
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "AMOUNT"
        End With
        .Add(oOriginalAcutalAmount)

        Dim oCardType As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCardType
          .Name = "CardType"
          .ColumnName = "CARD_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Card Type"
          .Description = "This value property displays the card type."
          .IsValueType = True
          ' Card type, new card type and the other code properties below are uppercase and limited
          ' to 24 characters.
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oCardType)

        ' NewCCAcctNumber, NewCCExpirationDate, NewRequestToken and NewCardType sit alongside the
        ' current card's fields. None of the four is required, and NewCCAcctNumber is limited to
        ' 50 characters while CCAcctNumber has no limit.
        Dim oNewCCAcctNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oNewCCAcctNumber
          .Name = "NewCCAcctNumber"
          .ColumnName = "NEW_CC_ACCT_NO"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "New Credit Card Number"
          .Description = "This value property displays the new credit card account number."
          .IsValueType = True
          .MaxLength = 50
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        .Add(oNewCCAcctNumber)

        Dim oNewCCExpirationDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With oNewCCExpirationDate
          .Name = "NewCCExpirationDate"
          .ColumnName = "NEW_CC_EXP_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "New Expiration"
          .Description = "This value property displays the new credit card expiration date."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "datetime"
        End With
        .Add(oNewCCExpirationDate)

        Dim oNewRequestToken As New CALNENIX.API.Core.StringValuePropertyInfo
        With oNewRequestToken
          .Name = "NewRequestToken"
          .ColumnName = "NEW_REQUEST_TOKEN"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "New Request Token"
          .Description = "Thie value property displays the new request token."
          .IsValueType = True
          ' This is the only request token property with a MaxLength set.
          .MaxLength = 255
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(oNewRequestToken)

        Dim oNewCardType As New CALNENIX.API.Core.StringValuePropertyInfo
        With oNewCardType
          .Name = "NewCardType"
          .ColumnName = "NEW_CARD_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "New Card Type"
          .Description = "This value property displays the new card type."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oNewCardType)

        ' PrepaidCardFlag is the last of the Boolean columns in this schema that set no
        ' DefaultValue.
        Dim oPrepaidCardFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With oPrepaidCardFlag
          .Name = "PrepaidCardFlag"
          .ColumnName = "PREPAID_CARD_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Prepaid Card"
          .Description = "This value property displays the prepaid card flag."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "YES_NO"
        End With
        .Add(oPrepaidCardFlag)

        ' AffluenceIndicator, CardHolderType and SourceCountry are codes with matching description
        ' properties at the end of the schema. Those description properties have no column, so the
        ' view supplies only the codes.
        Dim oAffluenceIndicator As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAffluenceIndicator
          .Name = "AffluenceIndicator"
          .ColumnName = "AFFLUENCE_INDICATOR_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Affluence Indicator"
          .Description = "Thie value property displays the affluence indicator code."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oAffluenceIndicator)

        Dim oCardHolderType As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCardHolderType
          .Name = "CardHolderType"
          .ColumnName = "CARDHOLDER_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Card Holder Type"
          .Description = "Thie value property displays the card holder type."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oCardHolderType)

        Dim oSourceCountry As New CALNENIX.API.Core.StringValuePropertyInfo
        With oSourceCountry
          .Name = "SourceCountry"
          .ColumnName = "SOURCE_COUNTRY_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Source Country"
          .Description = "Thie value property displays the source country."
          .IsValueType = True
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CODE_CODE"
        End With
        .Add(oSourceCountry)

        ' Its description refers to a match against a receipt table, but this property is read
        ' from the HAS_MATCHING_RECEIPT_FLAG column of the view. Nothing in this class computes
        ' it.
        Dim oHasMatchingReceiptFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With oHasMatchingReceiptFlag
          .Name = "HasMatchingReceiptFlag"
          .ColumnName = "HAS_MATCHING_RECEIPT_FLAG"
          .Type = GetType(System.Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Has Matching Receipt"
          .Description = "This property returns True if CCP_Req_Ans.RECEIPT_NO exists in Far_Receipt.RECEIPT_NO"
          .IsValueType = True
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "YES_NO"
          ' Only this flag, the two reference digit properties and ReceiptTypeCode are marked for
          ' advanced search in this schema.
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oHasMatchingReceiptFlag)

        ' CCReferenceStartDigits and CCReferenceEndDigits are searchable text fields with no
        ' MaxLength and no format rule.
        Dim oCCReferenceStartDigits As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCReferenceStartDigits
          .Name = "CCReferenceStartDigits"
          .ColumnName = "CC_REFERENCE_START_DIGITS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Credit Card Start Digits"
          .Description = "This value property displays the credit card reference start digits."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oCCReferenceStartDigits)

        Dim oCCReferenceEndDigits As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCReferenceEndDigits
          .Name = "CCReferenceEndDigits"
          .ColumnName = "CC_REFERENCE_END_DIGITS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Credit Card End Digits"
          .Description = "This value property displays the credit card reference end digits."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "varchar"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oCCReferenceEndDigits)

        ' PaypalPayorId, PaypalToken and PaypalTransactionId share the RECEIPT_REFERENCE TypeRef,
        ' none of them sets a MaxLength, and none is required.
        Dim oPaypalPayorId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPaypalPayorId
          .Name = "PaypalPayorId"
          .ColumnName = "PAYPAL_PAYOR_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Paypal Payor ID"
          .Description = "This value property displays the Paypal Payor ID."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "RECEIPT_REFERENCE"
        End With
        .Add(oPaypalPayorId)

        Dim oPaypalToken As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPaypalToken
          .Name = "PaypalToken"
          .ColumnName = "PAYPAL_TOKEN"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Paypal Token"
          .Description = "This value property displays the Paypal Token."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "RECEIPT_REFERENCE"
        End With
        .Add(oPaypalToken)

        Dim oPaypalTransactionId As New CALNENIX.API.Core.StringValuePropertyInfo
        With oPaypalTransactionId
          .Name = "PaypalTransactionId"
          .ColumnName = "PAYPAL_TRANSACTION_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Paypal Transaction ID"
          .Description = "This value property displays the Paypal Transaction ID."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "RECEIPT_REFERENCE"
        End With
        .Add(oPaypalTransactionId)

        ' OriginalCCAcctNumber shares the CREDIT_CARD_NUMBER TypeRef with the current, new and
        ' partial account numbers, and like the partial one it sets no length limit.
        Dim oOriginalCCAcctNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With oOriginalCCAcctNumber
          .Name = "OriginalCCAcctNumber"
          .ColumnName = "ORIGINAL_CC_ACCT_NO"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Original Credit Card Account Number"
          .Description = "Original Credit Card Account Number"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          .TypeRef = "CREDIT_CARD_NUMBER"
        End With
        .Add(oOriginalCCAcctNumber)

        ' This is a code property whose Type is a list class rather than a scalar. Its values come
        ' from the ReceiptTypeList lookup, shaped by the parameters below.
        Dim oReceiptTypeCode As New CALNENIX.API.Core.CodePropertyInfo
        ' This is the only CodePropertyInfo and the only property with PropertyType Code; every
        ' other column uses Value. Its Description is left empty.
        With oReceiptTypeCode
          .Name = "ReceiptTypeCode"
          .ColumnName = "RECEIPT_TYPE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.Code
          .Type = GetType(Core.ReceiptTypeList)
          .Caption = "Receipt Type"
          .Description = ""
          .IsAvailableforAdvancedSearch = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
          ' The two organization parameters name ORG_ID and ORG_UNIT_ID in both of their string
          ' arguments and pass True as the third. These are the same column names given to
          ' OrganizationId and OrganizationUnitId above.
          .Parameters.Add(New Core.CodeParameter("ORG_ID", "ORG_ID", True))
          .Parameters.Add(New Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
          ' This parameter passes the literal "Y" with False as the third argument, unlike the two
          ' above. The receipt type list is therefore narrowed by a fixed flag value as well as by
          ' organization.
          .Parameters.Add(New Core.CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
        End With
        .Add(oReceiptTypeCode)

        ' This property has no ColumnName; it is a relationship to ICustomers keyed by the two
        ' customer id properties, not a column of the view.
        Dim oCustomer As New CALNENIX.API.Core.ListPropertyInfo
        ' This is the only ListPropertyInfo and the only property with IsValueType False. Its Type
        ' is the single-item interface ICustomer, while the relationship names the ICustomers
        ' collection as its target.
        With oCustomer
          .Name = "Customer"
          .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
          .PropertyType = Enumerations.PropertyTypeEnum.List
          .Caption = "Customer"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
          .Relationship.MinOccurs = 0
          ' MinOccurs 0 and MaxOccurs 1 allow a record with no customer. MasterCustomerId and
          ' SubCustomerId are not required, so a record may carry neither.
          .Relationship.MaxOccurs = 1
          ' Each RelationshipPair names the same property on both sides and passes True with the
          ' ToItemCriteria flag. The two pairs together carry both parts of the customer id,
          ' MasterCustomerId and SubCustomerId.
          .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ToItemCriteria))
          .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ToItemCriteria))
          .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oCustomer)

        ' This and the properties that follow set no ColumnName, so nothing maps them to a column
        ' of CCP_REQ_ANS_VW. Their values have to be supplied by the item itself.
        Dim oSourceCountryDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oSourceCountryDescription
          .Name = "SourceCountryDescription"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Source Country"
          .Description = "This transient property binds to screen and displays the cc source country description"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oSourceCountryDescription)

        Dim oCityStateZip As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCityStateZip
          ' This has no column. Its caption shows the comma-separated form it is expected to
          ' present.
          .Name = "CityStateZip"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "City, State Zip"
          .Description = "This property displays City State Zip in Comma separated format"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oCityStateZip)

        ' This is the only ObjectValuePropertyInfo in the schema, although its Type is String. It
        ' has no column and is the text counterpart of ApprovedFlag.
        Dim oApproved As New CALNENIX.API.Core.ObjectValuePropertyInfo
        With oApproved
          .Name = "Approved"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Approved"
          .Description = "This valuie property allows for the returning of the Approved flag as string."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oApproved)

        ' CCIssuerNumberString has no column. It reuses the caption "Issuer Number" of the numeric
        ' CCIssuerNumber.
        Dim oCCIssuerNumberString As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCCIssuerNumberString
          .Name = "CCIssuerNumberString"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Issuer Number"
          .Description = "This value property displays the credit card's issuer number in string format."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oCCIssuerNumberString)

        ' VoucherNumberString has no column. It reuses the caption "Voucher Number" of the numeric
        ' VoucherNumber.
        Dim oVoucherNumberString As New CALNENIX.API.Core.StringValuePropertyInfo
        With oVoucherNumberString
          .Name = "VoucherNumberString"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Voucher Number"
          .Description = "This value property displays the voucher number in string format."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oVoucherNumberString)

        ' AffluenceDescription has no column. It is described as the text for the
        ' AffluenceIndicator code read from the view.
        Dim oAffluenceDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oAffluenceDescription
          .Name = "AffluenceDescription"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Level of Affluence"
          .Description = "This Transient Property display the description for Affluence Indicator"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oAffluenceDescription)

        ' CardholderTypeDescription has no column. It is described as the text for the
        ' CardHolderType code, and it is the last property added before the schema is registered.
        Dim oCardholderTypeDescription As New CALNENIX.API.Core.StringValuePropertyInfo
        With oCardholderTypeDescription
          .Name = "CardholderTypeDescription"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.Value
          .Caption = "Cardholder Type"
          .Description = "This transient property displays the cardholder type description"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly_Property
        End With
        .Add(oCardholderTypeDescription)

      End With
      ' Registration happens once, after the With block closes. A property added after this line
      ' would not be part of the registered schema.
      MyBase.Schemas.Add(oSchema)
    End Sub

  End Class

End Namespace
