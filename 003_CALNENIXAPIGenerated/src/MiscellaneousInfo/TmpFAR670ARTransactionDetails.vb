' Holds the temporary AR transaction detail rows stored in TMP_FAR670_FAR_TXN_DETAIL as a typed,
' bindable collection. InitializeClass resolves the concrete list and item classes through
' App.GetAPITypeForInterface. InitializeSchema then uses the interface it stored to build the
' column map. The seven-argument Fill turns a full composite key into filter entries whose names
' match the schema's key properties, then runs the parameterless Fill. The item, add and remove
' members wrap the base collection and cast to the item interface, and the shared
' PropertyDescriptors hands descriptor lookup to the item class.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo
''' <summary>
''' Serializable works with the serialization constructor below. ListBindable and Bindable mark the
''' collection and its items as data-binding sources for designers and grids.
''' </summary>
<Serializable(),
ListBindable(True),
Bindable(True),
Description("A collection of Tmp FAR670 AR Transaction Detail objects")> _
Public Class TmpFAR670ARTransactionDetails
  Inherits BusinessObjectCollection
  Implements ITmpFAR670ARTransactionDetails

#Region " Constructor "
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit context to the base without setting any filter, so nothing is
  ''' loaded until Fill runs.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Creates the collection as a named child of a parent business object; the given Name is what
  ''' InitializeClass later tests for emptiness.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization calls this constructor and hands the stored state to the base, which the
  ''' Serializable attribute on the class relies on.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' A Name already set, for example through the Name/ParentObject constructor, is kept; only an
  ''' empty Name gets the class default.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Name.Length = 0 Then Name = "TmpFAR670ARTransactionDetails"
    CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
    _ListInterface = GetType(ITmpFAR670ARTransactionDetails)
    ' The concrete list type is looked up from the interface rather than taken as this class, so
    ' the registered implementation decides what is created.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(ITmpFAR670ARTransactionDetail)
    ' The item type is resolved the same way from the item interface, and the item members below
    ' cast to that interface.
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region " Properties and Methods "

  ''' ----------------------------------------------------------------------
  ''' <summary>
  ''' Return a specific Tmp FAR670 AR Transaction Detail object.
  ''' </summary>
  ''' ----------------------------------------------------------------------
  Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ITmpFAR670ARTransactionDetail Implements ITmpFAR670ARTransactionDetails.Item
    Get
      ' An out-of-range index returns Nothing instead of throwing; with three items, indexes 0 to
      ' 2 return objects while -1 or 3 return Nothing.
      If nIndex >= 0 And nIndex < Items.Count Then
        ' DirectCast throws InvalidCastException if a stored object does not implement the item
        ' interface.
        Return DirectCast(MyBase.Item(nIndex), ITmpFAR670ARTransactionDetail)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' ----------------------------------------------------------------------
  ''' <summary>
  ''' Load the collection with Tmp FAR670 AR Transaction Detail objects.
  ''' </summary>
  ''' ----------------------------------------------------------------------
  Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrganizationId As String, ByVal Account As String, ByVal TransactionFunctionCode As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As String)
    ' The filter is reset first so the seven criteria below are not mixed with entries left from
    ' an earlier call.
    Filter.Reset()
    ' Numeric key parts are turned into text with CStr, which uses the current culture.
    Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("Account", Account)
    Filter.Add("TransactionFunctionCode", TransactionFunctionCode)
    Filter.Add("OrderNumber", OrderNumber)
    ' Under a culture with a comma decimal separator, CStr turns a line number of 1.5 into "1,5".
    Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
    Filter.Add("ReportingJobId", ReportingJobId)
    ' The filter names match the schema properties with KeyPosition 1 to 7, so all seven key parts
    ' are in place before the load runs.
    Fill()
  End Sub

  ''' <summary>
  ''' Returns Count - 1 as the new item's index; with four items already present, the added item is
  ''' reported at index 4.
  ''' </summary>
  Public Function Add(ByVal Item As ITmpFAR670ARTransactionDetail) As Integer Implements ITmpFAR670ARTransactionDetails.Add
    MyBase.Add(Item)
    Return Count - 1
  End Function

  Public Overloads Function AddNew() As ITmpFAR670ARTransactionDetail Implements ITmpFAR670ARTransactionDetails.AddNew
    ' Goes through BindingList.AddNew, which raises AddingNew and places the new item in the list,
    ' where it stays pending until EndNew or CancelNew.
    Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), ITmpFAR670ARTransactionDetail)
  End Function

  Public Overloads Function CreateNew() As ITmpFAR670ARTransactionDetail Implements ITmpFAR670ARTransactionDetails.CreateNew
    ' The object is built by BaseCreateNew and flagged as new. Nothing here adds it to this
    ' collection.
    Dim buz As IBusinessObject = BaseCreateNew()
    buz.IsNewObjectFlag = True
    Return DirectCast(buz, ITmpFAR670ARTransactionDetail)
  End Function

  ''' <summary>
  ''' Delegates to the base Remove; the typed signature limits callers to the item interface.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As ITmpFAR670ARTransactionDetail) Implements ITmpFAR670ARTransactionDetails.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region " Schema "

  ''' <summary>
  ''' Builds the single schema for the table: each entry maps an API property Name to a ColumnName
  ''' with type, limits and caption. KeyPosition 1 to 7 marks the composite key.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim longInfo As LongValuePropertyInfo
    Dim stringInfo As StringValuePropertyInfo
    Dim decimalInfo As DecimalValuePropertyInfo
    Dim dateInfo As DateValuePropertyInfo
    Dim codeInfo As CodePropertyInfo
    Dim schema As ISchema

    ' The schema name comes from _ListInterface, so InitializeClass must have run first; otherwise
    ' FullName is read from Nothing and throws.
    schema = New Schema
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "Tmp FAR670 AR Transaction Detail"
    schema.TableName = "TMP_FAR670_FAR_TXN_DETAIL"
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


    ' Each block creates a fresh info object before filling it. Reusing the variable therefore
    ' never changes entries already added to the schema.
    longInfo = New LongValuePropertyInfo
    With longInfo
      .Name = "ARTransactionNumber"
      .ColumnName = "FAR_TXN_NO"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "AR Txn Number"
      .Description = "This value property displays the AR transaction number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      ' Twelve nines each way, so 999,999,999,999 is accepted and 1,000,000,000,000 is outside the
      ' range.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MaxLength = 8
      ' Organization IDs are declared uppercase, so a lowercase value should compare equal to its
      ' stored form.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORG"
    End With
    schema.Add(stringInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "Account"
      .ColumnName = "ACCOUNT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "GL Account"
      .Description = "This value property displays the GL account."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 3
      .MaxLength = 32
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ACCOUNT_NO"
    End With
    schema.Add(stringInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "TransactionFunctionCode"
      .ColumnName = "TXN_FUNCTION_CODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Txn Function"
      .Description = "This value property displays the transaction function code."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 4
      ' Unlike the other key strings, this one allows up to 8000 characters.
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    schema.Add(stringInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "OrderNumber"
      .ColumnName = "ORDER_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 5
      .MaxLength = 10
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "ORDER_NO"
    End With
    schema.Add(stringInfo)

    decimalInfo = New DecimalValuePropertyInfo
    With decimalInfo
      .Name = "OrderLineNumber"
      .ColumnName = "ORDER_LINE_NO"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Line"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 6
      ' The line number stays within -999 to 999 but can carry a fraction, which is why Fill
      ' passes it as a Decimal.
      .MinValue = -999D
      .MaxValue = 999D
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "numeric"
    End With
    schema.Add(decimalInfo)

    ' From here on, properties carry no KeyPosition except ReportingJobId. Key order comes from
    ' KeyPosition, not from the order entries are added.
    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "CompanyNumber"
      .ColumnName = "COMPANY_NUMBER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Company"
      .Description = "This value property displays the company number."
      .IsValueType = True
      .IsRequired = True
      'does not belong in key
      .MaxLength = 5
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "COMPANY_NUMBER"
    End With
    schema.Add(stringInfo)

    decimalInfo = New DecimalValuePropertyInfo
    With decimalInfo
      .Name = "BaseAmount"
      .ColumnName = "BASE_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Base Amount"
      .Description = "This value property displays the base amount."
      .IsValueType = True
      .IsRequired = True
      'does not belong in key
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "AMOUNT"
    End With
    schema.Add(decimalInfo)

    longInfo = New LongValuePropertyInfo
    With longInfo
      .Name = "IntercompanyGLTransactionNumber"
      .ColumnName = "INTERCOMPANY_GL_TXN_NO"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Intercompany GL Txn Number"
      .Description = "This value property displays the intercompany GL transaction number."
      .IsValueType = True
      .IsRequired = True
      'does not belong in key
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longInfo)

    decimalInfo = New DecimalValuePropertyInfo
    With decimalInfo
      .Name = "IntercompanyGLExchangeRate"
      .ColumnName = "INTERCOMPANY_GL_XRATE"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Intercompany GL Exchange Rate"
      .Description = "This value property displays the intercompany GL exchange rate."
      ' IsRequired is not set here, unlike the intercompany GL transaction number above.
      .IsValueType = True
      'does not belong in key
      .MinValue = -9999999999.99D
      .MaxValue = 9999999999.99D
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "PRICE"
    End With
    schema.Add(decimalInfo)

    longInfo = New LongValuePropertyInfo
    With longInfo
      .Name = "ConsolidatedGLTransactionNumber"
      .ColumnName = "CONSOLIDATED_GL_TXN_NO"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Consolidated GL Txn Number"
      .Description = "This value property displays the consolidated GL transaction number."
      .IsValueType = True
      .IsRequired = True
      'does not belong in key
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(longInfo)

    decimalInfo = New DecimalValuePropertyInfo
    With decimalInfo
      .Name = "ConsolidatedGLExchangeRate"
      .ColumnName = "CONSOLIDATED_GL_XRATE"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Consolidated GL Exchange Rate"
      .Description = "This value property displays the consolidated GL exchange rate."
      ' Like the intercompany rate, this rate is not marked required.
      .IsValueType = True
      'does not belong in key
      .MinValue = -9999999999.99D
      .MaxValue = 9999999999.99D
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "PRICE"
    End With
    schema.Add(decimalInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      ' AddedBy has no IsRequired, while AddedOn below is required.
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    schema.Add(stringInfo)

    dateInfo = New DateValuePropertyInfo
    With dateInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .IsRequired = True
      'does not belong in key
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    schema.Add(dateInfo)

    stringInfo = New StringValuePropertyInfo
    With stringInfo
      .Name = "ReportingJobId"
      .ColumnName = "TRS_JOB_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Job"
      .Description = "This value property displays the reporting job ID."
      .IsValueType = True
      .IsRequired = True
      ' ReportingJobId is declared after the non-key columns but still holds key position 7, the
      ' last key part Fill sets.
      .KeyPosition = 7
      .MaxLength = 4
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "int"
    End With
    schema.Add(stringInfo)

    ' Code properties are typed as AppCode and carry a Type parameter that names the code list
    ' this column draws from.
    codeInfo = New CodePropertyInfo
    With codeInfo
      .Name = "IntercompanyGLCurrency"
      .ColumnName = "INTERCOMPANY_GL_CURRENCY"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Intercompany GL Currency"
      .Description = "Intercompany GL Currency"
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "INTERCOMPANY_GL_CURRENCY", False))
    End With
    schema.Add(codeInfo)

    ' Mirrors the intercompany currency entry, with its own Type parameter naming a separate code
    ' list.
    codeInfo = New CodePropertyInfo
    With codeInfo
      .Name = "ConsolidatedGLCurrency"
      .ColumnName = "CONSOLIDATED_GL_CURRENCY"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Consolidated GL Currency"
      .Description = "Consolidated GL Currency"
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "CONSOLIDATED_GL_CURRENCY", False))
    End With
    schema.Add(codeInfo)

    ' The schema is registered only after every property entry has been added.
    Schemas.Add(schema)

  End Sub

#End Region

  ''' <summary>
  ''' The item class is resolved from its interface. If it has a public static PropertyDescriptors
  ''' method, including an inherited one through FlattenHierarchy, that method supplies the
  ''' descriptors.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim ClassType As Type = App.GetAPITypeForInterface(GetType(ITmpFAR670ARTransactionDetail))
    Dim method As MethodInfo = ClassType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
    If method Is Nothing Then
      ' With no such method, descriptors come from TypeDescriptor.GetProperties on the item class.
      Return TypeDescriptor.GetProperties(ClassType)
    Else
      ' The static method is invoked with no target and no arguments, so it must take no
      ' parameters.
      Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function

End Class
End Namespace
