' Defines a data-bound, serializable collection of customer address detail records that describes
' its own storage layout and loads rows by a four-part key. InitializeClass sets the collection's
' name, namespace and the list and item interfaces, and resolves each interface to a concrete type
' through App.GetAPITypeForInterface. InitializeSchema then builds one schema against the list
' interface's full name, which ties it to InitializeClass having run first. The schema maps each
' property to a column of the CUS_ADDRESS_DETAIL table, declares the four key parts, and adds code
' lookups, links to related collections and several transient properties that have no column.
' Fill, Item, Add, AddNew, CreateNew and Remove wrap the base collection behind the typed address
' detail interface, and the shared PropertyDescriptors function gives binding metadata for the
' resolved item type.
Option Strict On
Option Explicit On
Option Infer On
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  ''' <summary>
  ''' The collection is marked Serializable and carries Bindable and ListBindable attributes, so it
  ''' can be persisted with the serialization constructor below and bound as a list. It implements
  ''' ICustomerAddressDetails by casting between the base collection's untyped business objects and
  ''' ICustomerAddressDetail.
  ''' </summary>
  <Serializable> _
  <System.ComponentModel.Description("A collection of CustomerAddressDetail objects."), _
  System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
  Public Class CustomerAddressDetails
    Inherits Core.BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerAddressDetails


    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor, so any setup beyond the
    ''' base class comes from the InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Forwards the organization and organization unit identifiers to the base collection without
    ''' checking or changing them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Forwards a name and a parent business object. A non-empty name given here is kept, because
    ''' InitializeClass only supplies a default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute. It hands the
    ''' SerializationInfo and StreamingContext to the base collection to rebuild its state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
     ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the identity the base collection uses to create and cast items. The interface fields
    ''' must be set here before InitializeSchema reads _ListInterface.FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Supplies a default name only when none was given, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Name.Length = 0 Then Name = "CustomerAddressDetails"
      CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(API.CustomerInfo.ICustomerAddressDetails)
      ' The concrete list type is not fixed in this file; it is whatever
      ' App.GetAPITypeForInterface maps the list interface to.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.CustomerInfo.ICustomerAddressDetail)
      ' The item type is resolved the same way, so the concrete class behind
      ' ICustomerAddressDetail can differ from any class named in this file.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed default indexer. It returns Nothing for an index outside 0 to Items.Count - 1 instead
    ''' of raising an error. For example, with three items, indexes 0, 1 and 2 return items, while
    ''' -1 and 3 both return Nothing, so callers must check for Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerAddressDetail _
     Implements ICustomerAddressDetails.Item
      Get

        ' Both comparisons are always evaluated because And does not short-circuit, but each
        ' comparison is safe for any integer, so the result matches a short-circuit test.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The cast to ICustomerAddressDetail succeeds only if the stored object implements that
          ' interface, which the item type resolved in InitializeClass is expected to do.
          Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerAddressDetail)
        Else
          Return Nothing
        End If

      End Get
    End Property

    ''' <summary>
    ''' Loads the records matching one full key: master customer, sub customer, address ID and
    ''' address type. These four filter names are the properties that InitializeSchema gives key
    ''' positions 1 to 4.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, _
     ByVal CustomerAddressId As Long, ByVal AddressTypeCode As String) Implements ICustomerAddressDetails.Fill

      ' Clears any earlier criteria first, so filters from a previous Fill or from the caller are
      ' not combined with this key.
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      ' Numeric key parts become strings for the filter. For example, SubCustomerId 0 becomes "0"
      ' and CustomerAddressId 12345 becomes "12345", with no padding added here.
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("CustomerAddressId", CStr(CustomerAddressId))
      Filter.Add("AddressTypeCode", AddressTypeCode)
      ' Runs the inherited parameterless Fill, which reads the Filter just built, so the four Add
      ' calls must come before this line.
      Fill()

    End Sub

    ''' <summary>
    ''' Shadows the base Add to accept only ICustomerAddressDetail. It returns Count - 1 after the
    ''' base add, so the result is the new item's index only when the base appends at the end. For
    ''' example, with two items the count becomes 3 and the method returns 2.
    ''' </summary>
    Public Shadows Function Add( _
     ByVal Item As API.CustomerInfo.ICustomerAddressDetail) As Integer Implements ICustomerAddressDetails.Add

      MyBase.Add(Item)
      Return Count - 1

    End Function

    ''' <summary>
    ''' Shadows AddNew to return the new item typed as ICustomerAddressDetail. Creating and placing
    ''' the object is left entirely to the base AddNew.
    ''' </summary>
    Public Shadows Function AddNew() As API.CustomerInfo.ICustomerAddressDetail Implements ICustomerAddressDetails.AddNew

      Return CType(MyBase.AddNew(), API.CustomerInfo.ICustomerAddressDetail)

    End Function

    ''' <summary>
    ''' Builds an object through BaseCreateNew and sets its IsNewObjectFlag itself before returning
    ''' it typed. Unlike Add and AddNew, this method makes no call that places the object in the
    ''' list.
    ''' </summary>
    Public Function CreateNew() As API.CustomerInfo.ICustomerAddressDetail Implements ICustomerAddressDetails.CreateNew

      Dim o As Core.IBusinessObject = MyBase.BaseCreateNew()
      ' Marks the object as new so later processing can treat it as a record still to be inserted,
      ' not one already loaded.
      o.IsNewObjectFlag = True
      Return CType(o, API.CustomerInfo.ICustomerAddressDetail)

    End Function

    ''' <summary>
    ''' Typed wrapper over the base Remove. What happens to an item not in the collection, or to a
    ''' Nothing argument, depends on the base collection.
    ''' </summary>
    Public Shadows Sub Remove( _
     ByVal Item As API.CustomerInfo.ICustomerAddressDetail) Implements ICustomerAddressDetails.Remove

      MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: value properties mapped to columns, two code
    ''' properties, six related lists and eight transient properties without columns. The schema is
    ''' registered only after every property has been added. Key positions 1 to 4 here must stay in
    ''' step with the four filter names in Fill and with the relationship pairs of the composite
    ''' lists.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oSchema As Core.ISchema = New Core.Schema

      ' Set value of those schema properties which aren't assigned automatically
      oSchema.Name = _ListInterface.FullName
      ' ItemCaption is a display label for a single record, separate from the collection name set
      ' in InitializeClass.
      oSchema.ItemCaption = "Customer Address Detail"
      ' Every property that sets a ColumnName maps to a column of this table. Properties without a
      ' ColumnName, from CreateCorporateRelationshipFlag onward, are transient.
      oSchema.TableName = "CUS_ADDRESS_DETAIL"
      oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      ' Define Property Objects and set
      ' the initialization values where appropriate
      Dim oProperty As Core.ValuePropertyInfo

      '----- MasterCustomerId -----
      oProperty = New Core.StringValuePropertyInfo
      ' The With block uses the string-specific type so string settings such as MaxLength,
      ' capitalization and padding are reachable, while oProperty keeps the common base type for
      ' oSchema.Add.
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Customer ID"
        .Description = "This value property displays the customer's master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' First of the four key parts; SubCustomerId, CustomerAddressId and AddressTypeCode take
        ' positions 2, 3 and 4. PropertySequenceNumber follows the same order for these four only.
        .KeyPosition = 1
        .PropertySequenceNumber = 1
        ' The maximum length is read from the runtime parameter each time the schema is built, not
        ' fixed in code, and CInt fails if that parameter cannot convert to an integer. The same
        ' expression limits AttentionMasterCustomer and CompanyMasterCustomer, so all three
        ' customer ID columns share one length.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        ' The ID is set to be uppercased and padded on the left with "0", with an empty prefix.
        ' AttentionMasterCustomer and CompanyMasterCustomer repeat these settings so all three
        ' customer ID values are normalized the same way.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"

      End With
      oSchema.Add(oProperty)

      '----- SubCustomerId -----
      oProperty = New Core.IntegerValuePropertyInfo
      With CType(oProperty, Core.IntegerValuePropertyInfo)

        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the sub ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .PropertySequenceNumber = 2
        ' The key sub ID allows only 0 to 999. AttentionSubCustomer and CompanySubCustomer below
        ' allow -999 to 999, so a negative value accepted for those is outside this key's range.
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"

      End With
      oSchema.Add(oProperty)

      '----- CustomerAddressId -----
      oProperty = New Core.LongValuePropertyInfo
      ' Uses a Long property because the upper bound of 999,999,999,999 is larger than the Integer
      ' maximum of 2,147,483,647.
      With CType(oProperty, Core.LongValuePropertyInfo)

        .Name = "CustomerAddressId"
        .ColumnName = "CUS_ADDRESS_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address ID"
        .Description = "This value property displays the Address ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .PropertySequenceNumber = 3
        .MinValue = 0
        ' Twelve nines as a Long literal; the same bound is used for ConcurrencyId.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"

      End With
      oSchema.Add(oProperty)

      '----- PrioritySeq -----
      oProperty = New Core.IntegerValuePropertyInfo
      With CType(oProperty, Core.IntegerValuePropertyInfo)

        .Name = "PrioritySeq"
        .ColumnName = "PRIORITY_SEQ"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address Priority"
        .Description = "This value property displays the address priority."
        .IsValueType = True
        ' Priority is an ordinary value between 0 and 99999 with no key position and no default
        ' value declared.
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- LabelName -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Name"
        .Description = "This value property displays the name."
        .IsValueType = True
        ' LabelName is one of the few required non-key strings; CompanyName, AttentionLine,
        ' PersonalLine, JobTitle and MailStop are optional and also capped at 80 characters.
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oProperty)

      '----- CompanyName -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Company"
        .Description = "This value property displays the company name."
        .IsValueType = True
        .MaxLength = 80
        ' CompanyName is the only property here set to proper-case capitalization; the ID and user
        ' columns use uppercase.
        .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "COMPANY_NAME"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- AttentionLine -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "AttentionLine"
        .ColumnName = "ATTENTION_LINE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Attention Line"
        .Description = "This value property displays the attention line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- PersonalLine -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "PersonalLine"
        .ColumnName = "PERSONAL_LINE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Personal Line"
        .Description = "This value property displays the personal line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- JobTitle -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "JobTitle"
        .ColumnName = "JOB_TITLE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Job Title"
        .Description = "This value property displays the job title."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"

      End With
      oSchema.Add(oProperty)

      '----- MailStop -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "MailStop"
        .ColumnName = "MAIL_STOP"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Mail Stop"
        .Description = "This value property displays the mail stop."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ADDRESS_LINE"

      End With
      oSchema.Add(oProperty)

      '----- FormattedDetail -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "FormattedDetail"
        .ColumnName = "FORMATTED_DETAIL"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Formatted Detail"
        .Description = "This value property displays the formatted detail."
        ' FormattedDetail is required yet marked read-only for both insert and update, so it is
        ' not meant to be set through this object when saving, and its 400-character limit is the
        ' largest in the schema.
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 400
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"

      End With
      oSchema.Add(oProperty)

      '----- APFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        ' The Boolean flags that follow mostly default to False. RecurFlag declares no default
        ' value, and the transient CreateCorporateRelationshipFlag also defaults to False.
        .Name = "APFlag"
        .ColumnName = "AP_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Accounts Payable"
        .Description = "This value property allows setting the Accounts Payable flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oProperty)

      '----- ShipToFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "ShipToFlag"
        .ColumnName = "SHIP_TO_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Ship-To Address"
        .Description = "This value property allows setting the Ship-To Address flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- BillToFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "BillToFlag"
        .ColumnName = "BILL_TO_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Bill-To Address"
        .Description = "This value property allows setting the Bill-To Address flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- DirectoryFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "DirectoryFlag"
        .ColumnName = "DIRECTORY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Add to Directory"
        .Description = "This value property lets you set the Add to Directory flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- ConfidentialFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "ConfidentialFlag"
        .ColumnName = "CONFIDENTIAL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Confidential"
        .Description = "This value property allows setting the Confidential flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- DirectoryPriority -----
      oProperty = New Core.LongValuePropertyInfo
      ' Uses a Long property because the upper bound of 9,999,999,999 is larger than the Integer
      ' maximum. MinValue is written as a Long literal to match.
      With CType(oProperty, Core.LongValuePropertyInfo)

        .Name = "DirectoryPriority"
        .ColumnName = "DIRECTORY_PRIORITY"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Directory Priority"
        .Description = "This value property displays the directory priority."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0L
        .MaxValue = 9999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"

      End With
      oSchema.Add(oProperty)

      '----- AddressStatusChangeDate -----
      oProperty = New Core.DateValuePropertyInfo
      ' The status change date, seasonal dates and the audit dates declare no default, range or
      ' required setting here, so any value passes the schema's own rules.
      With CType(oProperty, Core.DateValuePropertyInfo)

        .Name = "AddressStatusChangeDate"
        .ColumnName = "ADDRESS_STATUS_CHANGE_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Status Date"
        .Description = "This value property displays the Status Date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"

      End With
      oSchema.Add(oProperty)

      '----- RecurFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "RecurFlag"
        .ColumnName = "RECUR_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Recurring Address"
        .Description = "This value property displays the recurring address."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- SeasonalStartDate -----
      oProperty = New Core.DateValuePropertyInfo
      With CType(oProperty, Core.DateValuePropertyInfo)

        .Name = "SeasonalStartDate"
        .ColumnName = "SEASONAL_START_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Seasonal Begin"
        .Description = "This value property displays the start of the season."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- SeasonalEndDate -----
      oProperty = New Core.DateValuePropertyInfo
      With CType(oProperty, Core.DateValuePropertyInfo)

        .Name = "SeasonalEndDate"
        .ColumnName = "SEASONAL_END_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Seasonal End"
        .Description = "This value property displays the end of the season."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True

      End With
      oSchema.Add(oProperty)

      '----- OneTimeUseFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "OneTimeUseFlag"
        .ColumnName = "ONE_TIME_USE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "One Time Use"
        .Description = "This value property allows setting the One Time Use flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oProperty)

      '----- OneTimeUseOrderNumber -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' The order number is set to pad on the left with "0" and uses the prefix "1", unlike the
        ' customer ID columns, which use an empty prefix. Its value is limited to 10 characters.
        .Name = "OneTimeUseOrderNumber"
        .ColumnName = "ONE_TIME_USE_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "One Time Order Number"
        .Description = "This value property displays the One Time Order Number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORDER_NO"

      End With
      oSchema.Add(oProperty)

      '----- AddedBy -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' The audit user columns differ: AddedBy is required and ChangedBy is not, so a new record
        ' must carry its creator while the modifier may be empty. Both are uppercased and limited
        ' to 20 characters.
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"

      End With
      oSchema.Add(oProperty)

      '----- AddedOn -----
      oProperty = New Core.DateValuePropertyInfo
      With CType(oProperty, Core.DateValuePropertyInfo)

        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date that the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"

      End With
      oSchema.Add(oProperty)

      '----- ChangedBy -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who changed the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"

      End With
      oSchema.Add(oProperty)

      '----- ChangedOn -----
      oProperty = New Core.DateValuePropertyInfo
      With CType(oProperty, Core.DateValuePropertyInfo)

        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was changed."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"

      End With
      oSchema.Add(oProperty)

      '----- ConcurrencyId -----
      oProperty = New Core.LongValuePropertyInfo
      With CType(oProperty, Core.LongValuePropertyInfo)

        ' ConcurrencyId starts at 0 with the same 0 to 999,999,999,999 range as CustomerAddressId,
        ' and nothing in this schema marks it as a key part.
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the Concurrency ID."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"

      End With
      oSchema.Add(oProperty)

      '----- AttentionMasterCustomer -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' AttentionMasterCustomer and AttentionSubCustomer are the source side of the
        ' AttentionCustomer relationship below, matched to MasterCustomerId and SubCustomerId on
        ' the related customer.
        .Name = "AttentionMasterCustomer"
        .ColumnName = "ATTENTION_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Attention Customer ID"
        .Description = "This value property displays the Attention Customer ID."
        .IsValueType = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"

      End With
      oSchema.Add(oProperty)

      '----- AttentionSubCustomer -----
      oProperty = New Core.IntegerValuePropertyInfo
      With CType(oProperty, Core.IntegerValuePropertyInfo)

        .Name = "AttentionSubCustomer"
        .ColumnName = "ATTENTION_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the Sub ID."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"

      End With
      oSchema.Add(oProperty)

      '----- CompanyMasterCustomer -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' CompanyMasterCustomer and CompanySubCustomer feed the CompanyCustomer relationship below
        ' in the same way as the attention pair.
        .Name = "CompanyMasterCustomer"
        .ColumnName = "COMPANY_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Company ID"
        .Description = "This value property displays the Company ID."
        .IsValueType = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oProperty)

      '----- CompanySubCustomer -----
      oProperty = New Core.IntegerValuePropertyInfo
      With CType(oProperty, Core.IntegerValuePropertyInfo)

        .Name = "CompanySubCustomer"
        .ColumnName = "COMPANY_SUB_CUST"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub ID"
        .Description = "This value property displays the Sub ID."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"

      End With
      oSchema.Add(oProperty)
      '----  ManualBadStatusFlag  ----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)
        ' A stored Boolean flag on the MANUAL_BAD_STATUS_FLAG column, defaulting to False.
        .Name = "ManualBadStatusFlag"
        .ColumnName = "MANUAL_BAD_STATUS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "One Time Use"
        .Description = "This value property dpicts the manual bad marking of an address."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oProperty)

      '----- WebMobileDirectory -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "WebMobileDirectory"
        .ColumnName = "WEB_MOBILE_DIRECTORY_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Web Mobile Directory"
        .Description = ""
        .IsValueType = True
        ' WebMobileDirectory is the only property in this schema given an explicit
        ' DatabaseFillPriority; all others keep whatever priority the property info defaults to.
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Sixth
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oProperty)

      ' Define code properties and set
      ' the initializaton values where appropriate
      Dim oCode As Core.CodePropertyInfo

      '----- AddressTypeCode -----
      oCode = New Core.CodePropertyInfo
      ' Code properties are typed as Core.AppCode. The Subsystem and Type parameters select which
      ' code table validates the value, here address types under CUS.
      With oCode

        .Name = "AddressTypeCode"
        .ColumnName = "ADDRESS_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Address Type"
        .Description = "This code property displays the Address Type code."
        ' Fourth and last key part. A Fill or relationship that leaves out the address type does
        ' not match the whole key.
        .KeyPosition = 4
        .PropertySequenceNumber = 4
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_TYPE", False))
      End With
      oSchema.Add(oCode)

      '----- AddressStatusCode -----
      oCode = New Core.CodePropertyInfo
      ' Address status is required like the type but is not a key part. Its codes come from the
      ' ADDRESS_STATUS type under the same subsystem.
      With oCode

        .Name = "AddressStatusCode"
        .ColumnName = "ADDRESS_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(Core.AppCode)
        .Caption = "Address Status"
        .Description = "This code property displays the Address Status code."
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_STATUS", False))
      End With
      oSchema.Add(oCode)

      ' Initialize List properties
      Dim oList As Core.ListPropertyInfo

      '----- Histories -----
      oList = New Core.ListPropertyInfo
      ' A composite, dependent collection of address history records. It is linked by all four key
      ' properties under the same names, and every pair propagates all values, so the histories
      ' follow this record's full key.
      With oList

        .Name = "Histories"
        .Type = GetType(API.CustomerInfo.ICustomerAddressHistories)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = ""
        .Description = "This list property displays any customer histories."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerAddressHistories)
        .Relationship.MinOccurs = 0
        ' MaxOccurs is 0 here and on OrderAddressHistories, while the single-object links below
        ' use 1.
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("AddressTypeCode", "AddressTypeCode", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oList)

      '----- OrderAddressHistories -----
      oList = New Core.ListPropertyInfo
      ' Built the same way as Histories, but targets order address histories from the OrderInfo
      ' namespace, again joined on all four key parts.
      With oList

        .Name = "OrderAddressHistories"
        .Type = GetType(API.OrderInfo.IOrderAddressHistories)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = ""
        .Description = "This list property displays order address histories."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderAddressHistories)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("AddressTypeCode", "AddressTypeCode", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oList)

      '----- Address -----
      oList = New Core.ListPropertyInfo
      ' The property type is a single ICustomerAddress while the target is the ICustomerAddresses
      ' collection, with at most one match. The only join is CustomerAddressId, so the master
      ' customer, sub ID and address type play no part in finding the address.
      With oList

        .Name = "Address"
        .Type = GetType(API.CustomerInfo.ICustomerAddress)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = "Address"
        .Description = "This list property displays the customer address."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerAddresses)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composite
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oList)

      '----- AttentionCustomer -----
      oList = New Core.ListPropertyInfo
      ' An association, not a composite, that maps the attention customer pair onto a customer's
      ' MasterCustomerId and SubCustomerId. It is the only list here declared with Friend access.
      With oList

        .Name = "AttentionCustomer"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = "Attention Customer"
        .Description = "This list property displays the attention customer name."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("AttentionMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("AttentionSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Friend

      End With
      oSchema.Add(oList)

      '----- CustomerInformation -----
      oList = New Core.ListPropertyInfo
      ' Links the record's own key customer, by MasterCustomerId and SubCustomerId, to at most one
      ' customer as a public association.
      With oList

        .Name = "CustomerInformation"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = "Customer Information"
        .Description = "This list property displays customer information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oList)

      '----- CompanyCustomer -----
      oList = New Core.ListPropertyInfo
      ' Same shape as AttentionCustomer, but driven by the company customer pair and publicly
      ' accessible.
      With oList

        .Name = "CompanyCustomer"
        .Type = GetType(API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.DependentCollection
        .Caption = "Company Customer"
        .Description = "This list property displays the company customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("CompanyMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.Add(New Core.RelationshipPair("CompanySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.All))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oList)

      '----- CreateCorporateRelationshipFlag -----
      oProperty = New Core.BooleanValuePropertyInfo
      ' From here on, properties set no ColumnName, so none of them is mapped to a table column;
      ' their descriptions call them transient.
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        .Name = "CreateCorporateRelationshipFlag"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Create Employee/Employer Relationship"
        .Description = "This transient property allows creating an Employee/Employer Relationship."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .DefaultValue = False

      End With
      oSchema.Add(oProperty)

      '----- AddressLabel -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' A transient string with no column, range or length limit declared; this schema only
        ' names and types it.
        .Name = "AddressLabel"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address Label"
        .Description = "This transient property combines the Formatted Detail and corresponding Formatted Address."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- IsAddressLinked -----
      oProperty = New Core.BooleanValuePropertyInfo
      With CType(oProperty, Core.BooleanValuePropertyInfo)

        ' A transient flag with no column and no default value declared, unlike
        ' CreateCorporateRelationshipFlag just above.
        .Name = "IsAddressLinked"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Address Linked"
        .Description = "This transient property returns TRUE if the address is linked"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- AddressLabelWithHTMLLineBrakes -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        ' The transient label variants below share the caption "Address Label", so only their
        ' names tell them apart in metadata.
        .Name = "AddressLabelWithHTMLLineBrakes"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address Label"
        .Description = "This transient property returns Address Label with HTML line breaks (<BR>) instead of newline."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- AddressLabelWithoutAddressTypeCode -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "AddressLabelWithoutAddressTypeCode"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address Label"
        .Description = "This transient property combines the Formatted Detail and corresponding Formatted Address."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- AddressTypeCodeList -----
      oProperty = New Core.ObjectValuePropertyInfo
      ' The only object-valued property, typed as Core.ICodeList rather than a single code. It is
      ' declared with no column, default or parameters, unlike the AppCode properties above.
      With CType(oProperty, Core.ObjectValuePropertyInfo)

        .Name = "AddressTypeCodeList"
        .Type = GetType(Core.ICodeList)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = ""
        .Description = "This transient property will return list of Address Types based on filter."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- AddressLabelWithoutAddressTypeCodeAndStreet -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)

        .Name = "AddressLabelWithoutAddressTypeCodeAndStreet"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "AddressLabelWithoutAddressTypeCodeAndStreet"
        .Description = "AddressLabelWithoutAddressTypeCodeAndStreet"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public

      End With
      oSchema.Add(oProperty)

      '----- AddressLabelWithAddressID -----
      oProperty = New Core.StringValuePropertyInfo
      With CType(oProperty, Core.StringValuePropertyInfo)
        ' The last transient string declared; nothing in this schema sets a column, length or
        ' default for it.
        .Name = "AddressLabelWithAddressID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Address Label With Address ID"
        .Description = "This transient property combines the AddressLabel with the Address ID."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      oSchema.Add(oProperty)
      ' The schema is registered only after every property is added, so a failure partway, for
      ' example in the CInt conversion of CustomerIDLength, leaves no partial schema in Schemas.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared binding helper that describes the item type, not this collection. It asks the
    ''' concrete type resolved for ICustomerAddressDetail for its own descriptor list and falls back
    ''' to standard type description when that type has none.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim type As System.Type
      Dim method As System.Reflection.MethodInfo

      type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerAddressDetail))
      ' FlattenHierarchy lets the search find a public shared PropertyDescriptors declared on a
      ' base class of the item type. GetMethod by name alone raises AmbiguousMatchException if
      ' more than one public static overload exists.
      method = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' Fallback: the standard component model properties of the resolved item type, used when
        ' it declares no such shared method.
        Return System.ComponentModel.TypeDescriptor.GetProperties(type)
      Else
        ' Invoked with no target and no arguments, which fits only a shared method without
        ' parameters. The result is cast to PropertyDescriptorCollection, so another return type
        ' fails here.
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
