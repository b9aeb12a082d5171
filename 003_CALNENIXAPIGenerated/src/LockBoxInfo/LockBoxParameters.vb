' Provides a typed, bindable collection of lock box parameter records on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item classes from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' maps every item property to a column of the LCK_PARAMETER table, with captions, lengths, ranges
' and required flags. The typed members (Item, Add, AddNew, CreateNew, Remove) only cast between
' ILockBoxParameter and IBusinessObject around the base calls. Fill narrows loading to one
' organization unit and organization by setting the shared Filter before the base Fill runs.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Namespace LockBoxInfo
''' <summary>
''' Serializable pairs with the SerializationInfo constructor below, and the two Bindable attributes
''' let the collection be used as a list data source.
''' </summary>
<Serializable(),  _
  ListBindable(True), _
  Bindable(True), _
  Description("A collection of LockBoxParameter objects.")> _
Public Class LockBoxParameters
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.LockBoxInfo.ILockBoxParameters

#Region "Constructors"

  ''' <summary>
  ''' Every constructor only forwards to the matching base constructor; this class sets up its own
  ''' state in the InitializeClass and InitializeSchema overrides.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' The organization comes first here, but Fill below takes the organization unit first, so check
  ''' argument order when switching between the two.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.new(OrgId, OrgUnitId)
  End Sub
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.new(Name, ParentObject)
  End Sub

  ' This constructor is used when deserializing
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.new(info, context)
  End Sub

#End Region


#Region "Private Methods"

  ''' <summary>
  ''' InitializeSchema names its schema from _ListInterface.FullName, so _ListInterface must already
  ''' be set here before the schema is built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' Only an empty Name is replaced, so a non-empty name that is already set is kept.
    If Name.Length = 0 Then Name = "LockBoxParameters"
    CALNENIXNamespace = NamespaceEnum.LockBoxInfo
    _ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxParameters)
    ' Define Collection Type from Interface
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxParameter)
    ' Define Item Class from Interface
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' An index outside 0 to Count - 1 returns Nothing instead of raising an error: with three items,
  ''' indexes -1 and 3 both give Nothing. Because the property is Shadows, callers holding only a
  ''' base-class reference reach the untyped base Item.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxParameter
    Get
      If nIndex >= 0 And nIndex < Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxParameter)
      End If
      Return Nothing
    End Get
  End Property

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' The filter keys are the schema property names OrganizationUnitId and OrganizationId, which are
  ''' key positions 1 and 2. The filter is reset and then refilled with both values before the
  ''' parameterless Fill runs.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationUnitId As String, ByVal OrganizationId As String)
    Filter.Reset()
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("OrganizationId", OrganizationId)
    Fill()
  End Sub

  ''' <summary>
  ''' The returned index is Count - 1 read after the base Add, so with two items already present the
  ''' call returns 2.
  ''' </summary>
  Public Shadows Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxParameter) As Integer
    MyBase.Add(DirectCast(Item, IBusinessObject))
    Return Me.Count - 1
  End Function

  Public Shadows Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxParameter
    Return DirectCast(MyBase.AddNew(), CALNENIX.API.LockBoxInfo.ILockBoxParameter)
  End Function

  ''' <summary>
  ''' Unlike AddNew, this gets the object from BaseCreateNew and flags it as new before the cast;
  ''' nothing in this method adds it to the collection.
  ''' </summary>
  Public Shadows Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxParameter

    Dim NewObject As IBusinessObject

    NewObject = MyBase.BaseCreateNew
    NewObject.IsNewObjectFlag = True
    Return DirectCast(NewObject, CALNENIX.API.LockBoxInfo.ILockBoxParameter)

  End Function

  ''' <summary>
  ''' The item is cast back to IBusinessObject so the base Remove receives the type it expects.
  ''' </summary>
  Public Shadows Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxParameter)
    MyBase.Remove(DirectCast(Item, IBusinessObject))
  End Sub

#End Region

#Region "Schema"


  ''' <summary>
  ''' Builds a single schema for the item class and registers it in Schemas. The order of the
  ''' ClassSchema.Add calls is the order in which the properties are defined.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim PropertyInfo As IPropertyInfo
    Dim ClassSchema As ISchema = New Schema()

    ClassSchema.Name = _ListInterface.FullName
    ClassSchema.ItemCaption = "LockBox Parameter"
    ClassSchema.TableName = "LCK_PARAMETER"
    ClassSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' OrganizationUnitId and OrganizationId are KeyPosition 1 and 2, so together they form the
    ' record key. Both are required, upper-cased, at most 8 characters, and read-only on update,
    ' so the key of an existing row cannot be edited.
    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "Org Unit"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "ORG"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "Organization"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "ORG"
    End With
    ClassSchema.Add(PropertyInfo)


    ' AutoCreateBatchFlag, AutoPostBatchFlag and UnappliedReceiptFlag set no DefaultValue here,
    ' while the other yes/no flags default to False.
    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "AutoCreateBatchFlag"
      .ColumnName = "AUTO_CREATE_BATCH_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Create Auto Batch"
      .Description = "Create Auto Batch"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)


    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "AutoPostBatchFlag"
      .ColumnName = "AUTO_POST_BATCH_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Post Auto Batch"
      .Description = "Post Auto Batch"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)


    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "AllowAdditionFlag"
      .ColumnName = "ALLOW_ADDITION_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Allow Addition"
      .Description = "Allow Addition"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)


    ' DebitAccount is the only required string outside the key and audit columns, and it is capped
    ' at 32 characters.
    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "DebitAccount"
      .ColumnName = "DEBIT_ACCOUNT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Debit Account"
      .Description = "Debit Account"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 32
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "ACCOUNT_NO"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "PayOldOrderFlag"
      .ColumnName = "PAY_OLD_ORDER_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Pay Old Orders"
      .Description = "Pay Old Orders"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "UnappliedReceiptFlag"
      .ColumnName = "UNAPPLIED_RECEIPT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Unapplied Receipt"
      .Description = "Unapplied Receipt"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "PayAboveBalanceFlag"
      .ColumnName = "PAY_ABOVE_BALANCE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Pay Above Balance"
      .Description = "Pay Above Balance"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)


    ' InputFilePath is optional and holds at most 200 characters.
    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "InputFilePath"
      .ColumnName = "INPUT_FILE_PATH"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Input File Path"
      .Description = "Input File Path"
      .IsValueType = True
      .MaxLength = 200
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "FILE_PATH"
    End With
    ClassSchema.Add(PropertyInfo)

    ' The allowed range for header lines to ignore runs from -99 to 99 with a default of 0, so a
    ' negative value passes this schema's range rule.
    PropertyInfo = New IntegerValuePropertyInfo()
    With DirectCast(PropertyInfo, IntegerValuePropertyInfo)
      .Name = "HdrLinesToIgnore"
      .ColumnName = "HDR_LINES_TO_IGNORE"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Header Lines To Ignore"
      .Description = "Header Lines To Ignore"
      .IsValueType = True
      .DefaultValue = 0
      .MinValue = -99
      .MaxValue = 99
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "numeric"
    End With
    ClassSchema.Add(PropertyInfo)


    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      .Name = "CreatePostedReceiptFlag"
      .ColumnName = "CREATE_POSTED_RECEIPT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Create Posted Receipt"
      .Description = "Create Posted Receipt"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)


    ' These four are audit columns mapped to ADDOPER, ADDDATE, MODOPER and MODDATE. Only AddedBy
    ' is required, and both user columns are upper-cased and limited to 20 characters.
    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "Added by"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "USER_ID"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New DateValuePropertyInfo()
    With DirectCast(PropertyInfo, DateValuePropertyInfo)
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "Added on"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New StringValuePropertyInfo()
    With DirectCast(PropertyInfo, StringValuePropertyInfo)
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "Modified by"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "USER_ID"
    End With
    ClassSchema.Add(PropertyInfo)

    PropertyInfo = New DateValuePropertyInfo()
    With DirectCast(PropertyInfo, DateValuePropertyInfo)
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "Modified on"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(PropertyInfo)

    ' The maximum of 999999999999 is a 12-digit value, far above Integer.MaxValue (2147483647),
    ' which is why this property is typed Long.
    PropertyInfo = New LongValuePropertyInfo()
    With DirectCast(PropertyInfo, LongValuePropertyInfo)
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "Concurrency ID"
      .IsValueType = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "CONCURRENCY_ID"
    End With
    ClassSchema.Add(PropertyInfo)


    PropertyInfo = New BooleanValuePropertyInfo()
    With DirectCast(PropertyInfo, BooleanValuePropertyInfo)
      ' The property name does not match its column, CURRENCY_DECIMAL_POINT_FLAG, so storage goes
      ' by ColumnName and not by Name.
      .Name = "AddDecimalToAmountsFlag"
      .ColumnName = "CURRENCY_DECIMAL_POINT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Add Decimal to Amounts"
      .Description = "Add decimals to amount fields according to currency precision."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.Global
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(PropertyInfo)

    ' The three code properties are required, and each is typed by a lookup class rather than a
    ' primitive type.
    PropertyInfo = New CodePropertyInfo()
    With DirectCast(PropertyInfo, CodePropertyInfo)
      .Name = "ReceiptTypeCode"
      .ColumnName = "RECEIPT_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(ReceiptTypeList)
      .Caption = "Receipt Type"
      .Description = "Receipt Type"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Global
    End With
    ClassSchema.Add(PropertyInfo)


    ' DateFormatCode uses the general AppCode type, narrowed by a Type parameter with the value
    ' DATE_FORMAT.
    PropertyInfo = New CodePropertyInfo()
    With DirectCast(PropertyInfo, CodePropertyInfo)
      .Name = "DateFormatCode"
      .ColumnName = "DATE_FORMAT_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Date Format"
      .Description = "Date Format"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Global
      .Parameters.Add(New CodeParameter("Type", "DATE_FORMAT", False))
    End With
    ClassSchema.Add(PropertyInfo)


    PropertyInfo = New CodePropertyInfo()
    With DirectCast(PropertyInfo, CodePropertyInfo)
      .Name = "CurrencyCode"
      .ColumnName = "CURRENCY_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(CurrencyCode)
      .Caption = "Currency"
      .Description = "Currency Code"
      .IsRequired = True
      .AccessModifier = AccessModifiers.Global
    End With
    ClassSchema.Add(PropertyInfo)

    ' The schema is only registered here, after all properties have been added to it.
    Schemas.Add(ClassSchema)

  End Sub


  ''' <summary>
  ''' Property Descriptors are used to provide design-time support.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Resolves the concrete item class for ILockBoxParameter, so the descriptors describe item
    ' properties and not the collection.
    Dim T As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxParameter))
    ' FlattenHierarchy together with Static and Public lets GetMethod also find a public shared
    ' PropertyDescriptors declared on a base class of the item type.
    Dim MI As System.Reflection.MethodInfo = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                                                                       System.Reflection.BindingFlags.Public Or _
                                                                                       System.Reflection.BindingFlags.FlattenHierarchy)
    ' If the item class has no such shared method, the standard TypeDescriptor properties of that
    ' type are returned instead.
    If MI Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(T)
    End If
    ' The target is Nothing because the method found is shared, and it is called without
    ' arguments.
    Return DirectCast(MI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

#End Region


End Class
End Namespace
