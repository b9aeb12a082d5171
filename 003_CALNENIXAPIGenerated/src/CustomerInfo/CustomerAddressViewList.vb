' Describes and exposes the rows of the CUS_ADDRESS_VW database view as a list. The list is typed
' by the ICustomerAddressView and ICustomerAddressViewList interfaces and sits on a general
' business-object collection. InitializeClass records the list's name and interface types, then
' resolves the concrete list and item classes from them. InitializeSchema names its Schema after
' the list interface and describes every column, its limits and key position, four code references
' and a link to the owning customer. The five-argument Fill loads the shared Filter with the key
' values before the base Fill runs, and the remaining members cast between the base collection and
' the item interface.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    '''<summary>  
    '''A collection of Customer Address View objects  
    '''</summary>  
    <Serializable(), ComponentModel.Description("A collection of Customer Address View objects"), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
    Public Class CustomerAddressViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList

#Region " Constructors "

        ''' <summary>
        ''' Constructor
        ''' </summary>
        Public Sub New()
            ' The parameterless form adds nothing of its own; organization and parent are whatever
            ' the base collection's parameterless constructor leaves. If Name is still empty when
            ' InitializeClass runs, it gets the class name.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="OrgId">The organization id</param>
        ''' <param name="OrgUnitId">The organization unit id</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both ids go to the base unchanged; nothing in this class checks them, so empty or
            ' Nothing values reach the base as given.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name='Name'>The descriptive name for this list</param>
        ''' <param name='ParentObject'>The business object that is immediate parent to this list</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' The name and parent are handed to the base as given, and InitializeClass only
            ' overwrites Name when its length is zero, so a non-empty name set this way is kept.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name='info'>The serialization info</param>
        ''' <param name='context'>The streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization constructor with the standard SerializationInfo and StreamingContext
            ' signature. All restoring of state is left to the base, and this class declares no
            ' fields of its own that would need reading back.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the list's identity and type information in an order that matters: each interface
        ''' is assigned before the lookup that reads it, so _ListType and _ItemType are resolved
        ''' from the interfaces just set. InitializeSchema reads _ListInterface.FullName, so it
        ''' depends on this assignment; with _ListInterface still Nothing, that read would raise a
        ''' NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced and a Name already set is kept: for example, a list
            ' named "Addresses" stays "Addresses", while "" becomes "CustomerAddressViewList".
            If Name.Length = 0 Then
                Name = "CustomerAddressViewList"
            End If
            ' Tags the list with the CustomerInfo member of NamespaceEnum, matching the namespace
            ' the class itself is declared in.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressViewList)
            ' The concrete list type is not named here. It is whatever class the application maps
            ' to ICustomerAddressViewList, so changing that mapping changes _ListType without
            ' touching this file.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressView)
            ' The item type is resolved the same way from the item interface and kept in an
            ' instance field alongside the list type.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Retrieves a reference to the customer address object contained in this collection at the specified index
        ''' </summary>
        ''' <param name="nIndex">The index of the object to retrieve</param>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressView Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList.Item
            Get
                ' An out-of-range index returns Nothing instead of raising an exception. With
                ' three items, indexes 0 to 2 return items, while -1 or 3 return Nothing, so
                ' callers must check the result. VB's And evaluates both comparisons, which does
                ' no harm here because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType converts the base item to the item interface. An item that does not
                    ' implement ICustomerAddressView would raise InvalidCastException here rather
                    ' than return Nothing.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerAddressView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Loads existing objects into the list
        ''' </summary>
        ''' <param name="MasterCustomerId">Customer Address MasterCustomerId value property</param>
        ''' <param name="SubCustomerId">Customer Address SubCustomerId value property</param>
        ''' <param name="CustomerAddressId">Customer Address CustomerAddressId value property</param>
        ''' <param name="AddressTypeCode">Type code for the object to be loaded</param>
        ''' <param name="PrioritySeq">Customer Address PrioritySeq value property</param>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerAddressId As Long, ByVal AddressTypeCode As String, ByVal PrioritySeq As Integer)
            ' Reset runs before the criteria are added, so the filter the base Fill reads holds
            ' only the values given to this call.
            Me.Filter.Reset()
            ' The five filter names match the schema's property names and follow its key
            ' positions: MasterCustomerId 1, SubCustomerId 2, CustomerAddressId 3, AddressTypeCode
            ' 4, PrioritySeq 5. MasterCustomerId goes in as given, with no padding or
            ' capitalization applied in this method.
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Numeric keys are converted with CStr because the filter takes string values: a
            ' SubCustomerId of 0 becomes "0" and -5 becomes "-5".
            Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
            ' The Long id converts the same way: 123456789012 becomes "123456789012", a value past
            ' the Integer range that the schema's Int64 type allows.
            Me.Filter.Add("CustomerAddressId", CStr(CustomerAddressId))
            ' The address type travels as its plain code string, although in the schema
            ' AddressTypeCode is a code reference rather than a value property.
            Me.Filter.Add("AddressTypeCode", AddressTypeCode)
            ' PrioritySeq is always added, so a caller cannot leave it out of the criteria;
            ' passing 0, the schema default, still filters on "0".
            Me.Filter.Add("PrioritySeq", CStr(PrioritySeq))
            ' The parameterless base Fill does the loading from the filter just built; this
            ' overload only prepares the criteria.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds a CustomerAddress object to the list
        ''' </summary>
        ''' <param name="Item">A CustomerAddress object</param>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList.Add
            ' The item is handed to the base as its interface reference; nothing in this method
            ' checks for Nothing or for an item already in the list.
            MyBase.Add(Item)
            ' The returned index is the count after the add minus one, which is the new item's
            ' position when the base appends to the end. Adding to a list of two items gives Count
            ' 3 and returns 2.
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Adds a new CustomerAddress object to the list
        ''' </summary>
        ''' <returns>Returns a reference to a CustomerAddress object</returns>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerAddressView Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList.AddNew
            ' The base creates the object, and this overload only casts the result to the item
            ' interface, so callers get typed access without a cast of their own.
            Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerAddressView)
        End Function

        ''' <summary>
        ''' Creates a new CustomerAddress object
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerAddressView Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList.CreateNew
            ' Declared as the core business-object interface so that IsNewObjectFlag can be set
            ' before the cast to the item interface.
            Dim Item As CALNENIX.API.Core.IBusinessObject

            ' Unlike AddNew, this method calls BaseCreateNew and nothing in it adds the object to
            ' the list; a caller who wants the object in the list must pass it to Add.
            Item = Me.BaseCreateNew()
            ' The object is flagged as new before it is returned, so code that reads
            ' IsNewObjectFlag sees it that way from the start.
            Item.IsNewObjectFlag = True
            Return CType(Item, CALNENIX.API.CustomerInfo.ICustomerAddressView)

        End Function

        ''' <summary>
        ''' Removes a CustomerAddress object from the list
        ''' </summary>
        ''' <param name="Item">A reference to the CustomerAddress object to remove</param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerAddressView) Implements CALNENIX.API.CustomerInfo.ICustomerAddressViewList.Remove
            ' Removal is delegated unchanged; whatever the base does for an item that is not in
            ' the list applies here too.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one Schema for the view and registers it at the end with Schemas.Add. Every
        ''' property block follows the same steps: create a fresh info object, set its members in a
        ''' With block, then add it to the schema. Because every block starts with New, later blocks
        ''' leave the objects already added unchanged. A block that skipped New would reconfigure
        ''' the object still held in the variable, which is the one just added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As CALNENIX.API.Core.ISchema
            ' One variable per info kind is reused across the blocks. ValuePropertyInfo is
            ' declared as the general value type, so subtype members such as MaxLength, MinValue
            ' or DefaultValue are reached through CType to the subtype actually created. Casting
            ' to a different subtype than the one created would raise InvalidCastException at run
            ' time.
            Dim ValuePropertyInfo As ValuePropertyInfo
            ' ObjectPropertyInfo holds the four code references near the end, and ListPropertyInfo
            ' holds the single link to the customer.
            Dim ObjectPropertyInfo As CodePropertyInfo
            Dim ListPropertyInfo As ListPropertyInfo

            ' A new Schema is created on every call, so each run of this method builds and adds a
            ' separate schema object.
            Schema = New CALNENIX.API.Core.Schema
            ' The schema is named by the list interface's full name rather than by Name, so giving
            ' a list a different Name does not change its schema's name.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Address View"
            ' TableName is the database object the columns below come from, and DatabaseObjectType
            ' marks that object as a view rather than a table.
            Schema.TableName = "CUS_ADDRESS_VW"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            'MasterCustomerId
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' First key column. Uppercase capitalization, a left padding direction, the '0'
            ' padding character and an empty prefix are recorded on the info object for it to use;
            ' this file does not apply them itself.
            With ValuePropertyInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                ' Type gives the .NET type of the property, while TypeRef further down holds the
                ' separate CUSTOMER_ID type reference name.
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Author ID"
                .Description = "This value property displays the author ID."
                .IsValueType = True
                .IsRequired = True
                ' Key position 1 matches the first Fill criterion and the first relationship pair
                ' of the Customer link at the end of this method.
                .KeyPosition = 1
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                ' The length limit is read from the application's runtime parameters when the
                ' schema is built rather than fixed in code, so it follows the configured customer
                ' id length at that moment.
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                CType(ValuePropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(ValuePropertyInfo)

            'SubCustomerId
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New IntegerValuePropertyInfo()
            ' Second key column, an Int32 limited to -999 through 999, so negative sub ids are
            ' within range.
            With ValuePropertyInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                ' Fill also takes SubCustomerId as an Integer, so a value outside -999 to 999
                ' still compiles and reaches the filter; the range is recorded only in this schema
                ' entry.
                .Type = GetType(System.Int32)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, IntegerValuePropertyInfo).MinValue = -999
                CType(ValuePropertyInfo, IntegerValuePropertyInfo).MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ValuePropertyInfo)

            'CustomerAddressId
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New LongValuePropertyInfo()
            ' Third key column, typed Int64 because its range of plus or minus 999999999999 is far
            ' larger than Int32's maximum of 2147483647.
            With ValuePropertyInfo
                .Name = "CustomerAddressId"
                .ColumnName = "CUS_ADDRESS_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address ID"
                .Description = "This value property displays the customer address ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                ' The twelve-digit literals are too large for Integer, so Visual Basic types them
                ' as Long without needing a suffix.
                CType(ValuePropertyInfo, LongValuePropertyInfo).MinValue = -999999999999
                CType(ValuePropertyInfo, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(ValuePropertyInfo)

            'PrioritySeq
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New IntegerValuePropertyInfo()
            ' Last key column by position, with default 0 and range 0 to 99999; it is the only key
            ' column given a default value.
            With ValuePropertyInfo
                .Name = "PrioritySeq"
                .ColumnName = "PRIORITY_SEQ"
                .Type = GetType(System.Int32)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Priority Sequence"
                .Description = "This value property displays the priority sequence."
                .IsValueType = True
                .IsRequired = True
                ' Position 5 skips 4, which belongs to the AddressTypeCode code property declared
                ' later, so key positions do not follow the order of these blocks.
                .KeyPosition = 5
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, IntegerValuePropertyInfo).DefaultValue = 0
                CType(ValuePropertyInfo, IntegerValuePropertyInfo).MinValue = 0
                CType(ValuePropertyInfo, IntegerValuePropertyInfo).MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ValuePropertyInfo)

            'LabelName
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Required but not a key. The 8000 limit is the same one used for every field in this
            ' schema whose TypeRef is varchar.
            With ValuePropertyInfo
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Payor Label Name"
                .Description = "This value property displays the payor label name."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'CompanyName
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' IsRequired is not set in this block, unlike LabelName just above.
            With ValuePropertyInfo
                .Name = "CompanyName"
                .ColumnName = "COMPANY_NAME"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Company Name"
                .Description = "This value property displays the company name."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(ValuePropertyInfo)

            'AttentionLine
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' AttentionLine is filled at Priority_4, while PersonalLine and JobTitle, with the
            ' same ADDRESS_LINE reference and 80-character limit, use Priority_6; fill priority is
            ' set per field, not per type reference.
            With ValuePropertyInfo
                .Name = "AttentionLine"
                .ColumnName = "ATTENTION_LINE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Attention Line"
                .Description = "This value property displays the attention line."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'PersonalLine
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Same ADDRESS_LINE shape as AttentionLine: 80 characters and optional.
            With ValuePropertyInfo
                .Name = "PersonalLine"
                .ColumnName = "PERSONAL_LINE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Personal Line"
                .Description = "This value property displays the personal line."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'JobTitle
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Every field with the ADDRESS_LINE type reference in this schema has the same
            ' 80-character limit.
            With ValuePropertyInfo
                .Name = "JobTitle"
                .ColumnName = "JOB_TITLE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Job Title"
                .Description = "This value property displays the job title."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'MailStop
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Optional and filled at Priority_4, like AttentionLine.
            With ValuePropertyInfo
                .Name = "MailStop"
                .ColumnName = "MAIL_STOP"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Mail Stop"
                .Description = "This value property displays the mail stop."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'AddressLabel
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Optional varchar text filled at Priority_4.
            With ValuePropertyInfo
                .Name = "AddressLabel"
                .ColumnName = "ADDRESS_LABEL"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address Label"
                .Description = "This value property displays the address label."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'FormattedDetail
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Among the formatted text fields, only FormattedDetail is marked required;
            ' FormattedAddress and FormattedCityStatePostal leave IsRequired unset.
            With ValuePropertyInfo
                .Name = "FormattedDetail"
                .ColumnName = "FORMATTED_DETAIL"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Formatted Detail"
                .Description = "This value property displays the formatted detail."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'FormattedAddress
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Differs from FormattedDetail only in not being required.
            With ValuePropertyInfo
                .Name = "FormattedAddress"
                .ColumnName = "FORMATTED_ADDRESS"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Formatted Address"
                .Description = "This value property displays the formatted address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'APFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            ' Flags are Boolean in the object and carry the YES_NO type reference. AP, Ship-To,
            ' Bill-To and Directory default to True, while Confidential, Recur, OneTimeUse and
            ' WebMobileDirectory default to False.
            With ValuePropertyInfo
                .Name = "APFlag"
                .ColumnName = "AP_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "AP"
                .Description = "This value property allows setting the AP flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'ShipToFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            ' Ship-To, Bill-To, Directory, Confidential, OneTimeUse and WebMobileDirectory flags
            ' fill at Priority_6, while AP and Recur fill at Priority_4.
            With ValuePropertyInfo
                .Name = "ShipToFlag"
                .ColumnName = "SHIP_TO_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Ship-To Address"
                .Description = "This value property allows setting the Ship-To Address flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'BillToFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            With ValuePropertyInfo
                .Name = "BillToFlag"
                .ColumnName = "BILL_TO_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill-To Address"
                .Description = "This value property allows setting the Bill-To flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'DirectoryFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            With ValuePropertyInfo
                .Name = "DirectoryFlag"
                .ColumnName = "DIRECTORY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Add to  Directory"
                .Description = "This value property allows whether to add to the directory or not."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'ConfidentialFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            ' Defaults to False, the opposite of the directory flag declared just above it.
            With ValuePropertyInfo
                .Name = "ConfidentialFlag"
                .ColumnName = "CONFIDENTIAL_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Confidential Flag"
                .Description = "This value property allows setting the Confidential flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'DirectoryPriority
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New DecimalValuePropertyInfo()
            ' Required Decimal with default 0 and a range of plus or minus 9999999999, ten digits
            ' on each side.
            With ValuePropertyInfo
                .Name = "DirectoryPriority"
                .ColumnName = "DIRECTORY_PRIORITY"
                .Type = GetType(System.Decimal)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Directory Priority"
                .Description = "This value property displays the directory priority."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, DecimalValuePropertyInfo).DefaultValue = 0
                ' The D suffix makes these Decimal literals, matching the Decimal Type declared in
                ' this block.
                CType(ValuePropertyInfo, DecimalValuePropertyInfo).MinValue = -9999999999D
                CType(ValuePropertyInfo, DecimalValuePropertyInfo).MaxValue = 9999999999D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ValuePropertyInfo)

            'AddressStatusChangeDate
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New DateValuePropertyInfo()
            ' Date fields here set no default, minimum or maximum, so this schema puts no range on
            ' them.
            With ValuePropertyInfo
                .Name = "AddressStatusChangeDate"
                .ColumnName = "ADDRESS_STATUS_CHANGE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Change Date"
                .Description = "This value property displays the date the address status last changed."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(ValuePropertyInfo)

            'RecurFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            With ValuePropertyInfo
                .Name = "RecurFlag"
                .ColumnName = "RECUR_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Recur Flag"
                .Description = "This value property allows setting the Recur flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'SeasonalStartDate
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New DateValuePropertyInfo()
            ' SeasonalStartDate and SeasonalEndDate are separate, unlinked properties; nothing in
            ' this schema requires the start to come before the end.
            With ValuePropertyInfo
                .Name = "SeasonalStartDate"
                .ColumnName = "SEASONAL_START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Seasonal Start Date"
                .Description = "This value property displays the start date for the season."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(ValuePropertyInfo)

            'SeasonalEndDate
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New DateValuePropertyInfo()
            With ValuePropertyInfo
                .Name = "SeasonalEndDate"
                .ColumnName = "SEASONAL_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Seasonal End Date"
                .Description = "This value property displays the end date for the season."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(ValuePropertyInfo)

            'OneTimeUseFlag
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo
            ' The flag fills at Priority_6, while the order number that goes with it fills at
            ' Priority_4.
            With ValuePropertyInfo
                .Name = "OneTimeUseFlag"
                .ColumnName = "ONE_TIME_USE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "One Time Use Flag"
                .Description = "This value property allows setting the OneTimeUse flag."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'OneTimeUseOrderNumber
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Limited to 10 characters, with left padding, the '0' character and the prefix "1",
            ' unlike MasterCustomerId, whose prefix is empty. The padding itself is carried out by
            ' the info type, not in this file.
            With ValuePropertyInfo
                .Name = "OneTimeUseOrderNumber"
                .ColumnName = "ONE_TIME_USE_ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "One Time Order Number"
                .Description = "This value property displays the one time order number."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 10
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingCharacter = "0"c
                CType(ValuePropertyInfo, StringValuePropertyInfo).PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'Address1
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Address1 and Address2 fill at Priority_6, and Address3 and Address4 at Priority_4;
            ' all four are optional 80-character ADDRESS_LINE fields.
            With ValuePropertyInfo
                .Name = "Address1"
                .ColumnName = "ADDRESS_1"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 1"
                .Description = "This value property displays the first line of the address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'Address2
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "Address2"
                .ColumnName = "ADDRESS_2"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 2"
                .Description = "This value property displays the second line of the address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'Address3
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "Address3"
                .ColumnName = "ADDRESS_3"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 3"
                .Description = "This value property displays the third line of the address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'Address4
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "Address4"
                .ColumnName = "ADDRESS_4"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 4"
                .Description = "This value property displays the fourth line of the address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(ValuePropertyInfo)

            'City
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' City, State and County share the ADDRESS_CITY type reference, a 40-character limit
            ' and Proper capitalization.
            With ValuePropertyInfo
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "City"
                .Description = "This value property displays the city name."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 40
                CType(ValuePropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(ValuePropertyInfo)

            'State
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' State reuses ADDRESS_CITY rather than a type reference of its own, so it carries the
            ' same limits as City.
            With ValuePropertyInfo
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "State"
                .Description = "This value property displays the state name."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 40
                CType(ValuePropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(ValuePropertyInfo)

            'PostalCode
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Stored as a string of up to 15 characters, a postal code keeps leading zeros and
            ' letters that a numeric type would not hold.
            With ValuePropertyInfo
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 15
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "POSTAL_CODE"
            End With
            Schema.Add(ValuePropertyInfo)

            'CountryCode
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Required, at most 5 characters, and Uppercase, the same capitalization rule as
            ' MasterCustomerId.
            With ValuePropertyInfo
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Country Code"
                .Description = "This value property displays the country code."
                .IsValueType = True
                .IsRequired = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 5
                CType(ValuePropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNTRY_CODE"
            End With
            Schema.Add(ValuePropertyInfo)

            'CountryDescription
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Optional varchar text, filled at Priority_6 like CountryCode.
            With ValuePropertyInfo
                .Name = "CountryDescription"
                .ColumnName = "COUNTRY_DESCR"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the country description."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'County
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Filled at Priority_4, unlike City and State at Priority_6.
            With ValuePropertyInfo
                .Name = "County"
                .ColumnName = "COUNTY"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "County"
                .Description = "This value property displays the country name."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 40
                CType(ValuePropertyInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(ValuePropertyInfo)

            'PostalCarrierRoute
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' The carrier route, the delivery point and the five district fields below are all
            ' optional 8000-character varchar strings filled at Priority_4.
            With ValuePropertyInfo
                .Name = "PostalCarrierRoute"
                .ColumnName = "POSTAL_CARRIER_ROUTE"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Carrier Route"
                .Description = "This value property displays the carrier route."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'PostalDeliveryPoint
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "PostalDeliveryPoint"
                .ColumnName = "POSTAL_DELIVERY_POINT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Delivery Point"
                .Description = "This value property displays the delivery point."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'CongressionalDistrict
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "CongressionalDistrict"
                .ColumnName = "CONGRESSIONAL_DISTRICT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Congressional District"
                .Description = "This value property displays the congressional district."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'SchoolDistrict
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "SchoolDistrict"
                .ColumnName = "SCHOOL_DISTRICT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "School District"
                .Description = "This value property displays the school district."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'CommissionDistrict
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "CommissionDistrict"
                .ColumnName = "COMMISSION_DISTRICT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Commission District"
                .Description = "This value property displays the commission district."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'WardDistrict
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "WardDistrict"
                .ColumnName = "WARD_DISTRICT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Ward District"
                .Description = "This value property displays the ward district."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'AssemblyDistrict
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            With ValuePropertyInfo
                .Name = "AssemblyDistrict"
                .ColumnName = "ASSEMBLY_DISTRICT"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Assembly District"
                .Description = "This value property displays the assembly district."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'OwnerMasterCustomer
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' The owner fields are varchar strings, not the padded CUSTOMER_ID and Int32 types of
            ' the key columns, and neither takes part in a key or in the Customer relationship.
            With ValuePropertyInfo
                .Name = "OwnerMasterCustomer"
                .ColumnName = "OWNER_MAST_CUST"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Owner Master Customer"
                .Description = "This value property displays the owner master customer."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'OwnerSubCustomer
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' A string here, although SubCustomerId is an Int32 bounded to -999 through 999.
            With ValuePropertyInfo
                .Name = "OwnerSubCustomer"
                .ColumnName = "OWNER_SUB_CUST"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Owner Sub Customer"
                .Description = "This value property displays the owner sub customer."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'WebMobileDirectory
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New BooleanValuePropertyInfo()
            ' The property name drops the Flag ending that its column carries, and only ColumnName
            ' maps one to the other, so renaming either side means updating this pair. Its
            ' Description is empty.
            With ValuePropertyInfo
                .Name = "WebMobileDirectory"
                .ColumnName = "WEB_MOBILE_DIRECTORY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Web Mobile Directory"
                .Description = ""
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_6
                CType(ValuePropertyInfo, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            'FormattedCityStatePostal
            '-------------------------------------------------------------------------------------------------------
            ValuePropertyInfo = New StringValuePropertyInfo
            ' Optional varchar text filled at Priority_4, like FormattedAddress.
            With ValuePropertyInfo
                .Name = "FormattedCityStatePostal"
                .ColumnName = "FORMATTED_CITY_STATE_POSTAL"
                .Type = GetType(System.String)
                .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Formatted City State Postal"
                .Description = "This value property displays the formatted address."
                .IsValueType = True
                .DatabaseFillPriority = Global.CALNENIX.Enumerations.DatabasePropertyLoadPriority.Priority_4
                CType(ValuePropertyInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(ValuePropertyInfo)

            'AddressTypeCode
            '-------------------------------------------------------------------------------------------------------
            ObjectPropertyInfo = New CodePropertyInfo()
            ' A code reference rather than a plain value: it holds KeyPosition 4, between
            ' CustomerAddressId and PrioritySeq. Key position and fill priority are set through
            ' CodePropertyInfo, the type the variable is declared with.
            With ObjectPropertyInfo
                .Name = "AddressTypeCode"
                .ColumnName = "ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeReference
                ' All four code properties use AppCode as their type and CodeReference as their
                ' property type; only their Type parameter tells them apart.
                .Type = GetType(AppCode)
                .Caption = "Address Type Code"
                .Description = "This code property displays the Address Type code."
                CType(ObjectPropertyInfo, CodePropertyInfo).KeyPosition = 4
                CType(ObjectPropertyInfo, CodePropertyInfo).DatabaseFillPriority = DatabasePropertyLoadPriority.Priority_6
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' Each code property carries one "Type" parameter naming its code type:
                ' ADDRESS_TYPE here, then ADDRESS_STATUS, POSTAL_OVERRIDE and POSTAL_ERROR in the
                ' blocks below.
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
            End With
            Schema.Add(ObjectPropertyInfo)

            'AddressStatusCode
            '-------------------------------------------------------------------------------------------------------
            ObjectPropertyInfo = New CodePropertyInfo()
            ' Required like AddressTypeCode but with no key position, so it is not one of the Fill
            ' criteria.
            With ObjectPropertyInfo
                .Name = "AddressStatusCode"
                .ColumnName = "ADDRESS_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeReference
                .Type = GetType(AppCode)
                .Caption = "Address Status Code"
                .Description = "This code property displays the Address Status code."
                CType(ObjectPropertyInfo, CodePropertyInfo).DatabaseFillPriority = DatabasePropertyLoadPriority.Priority_6
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_STATUS", False))
            End With
            Schema.Add(ObjectPropertyInfo)

            'PostalOverrideCode
            '-------------------------------------------------------------------------------------------------------
            ObjectPropertyInfo = New CodePropertyInfo()
            ' The two postal code references are optional and filled at Priority_4, while the
            ' address type and status codes use Priority_6.
            With ObjectPropertyInfo
                .Name = "PostalOverrideCode"
                .ColumnName = "POSTAL_OVERRIDE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeReference
                .Type = GetType(AppCode)
                .Caption = "Postal Override Code"
                .Description = "This code property displays the Postal Override code."
                CType(ObjectPropertyInfo, CodePropertyInfo).DatabaseFillPriority = DatabasePropertyLoadPriority.Priority_4
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "POSTAL_OVERRIDE", False))
            End With
            Schema.Add(ObjectPropertyInfo)

            'PostalErrorCode
            '-------------------------------------------------------------------------------------------------------
            ObjectPropertyInfo = New CodePropertyInfo()
            With ObjectPropertyInfo
                .Name = "PostalErrorCode"
                .ColumnName = "POSTAL_ERROR_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeReference
                .Type = GetType(AppCode)
                .Caption = "Postal Error Code"
                .Description = "This code property displays the Postal Error code."
                CType(ObjectPropertyInfo, CodePropertyInfo).DatabaseFillPriority = DatabasePropertyLoadPriority.Priority_4
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "POSTAL_ERROR", False))
            End With
            Schema.Add(ObjectPropertyInfo)

            'Customer
            '-------------------------------------------------------------------------------------------------------
            ListPropertyInfo = New ListPropertyInfo()
            ' The only list reference. It sets no ColumnName, and IsValueType is False, so it
            ' links each address view to a customer through the ICustomers collection rather than
            ' mapping a column of the view.
            With ListPropertyInfo
                .Name = "Customer"
                ' Type is the single-item interface ICustomer, while TargetCollectionInterface
                ' below names the ICustomers collection the customer is looked up in.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListReference
                .Caption = "Customer"
                .Description = "This value property displays the customer information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                ' MinOccurs 0 and MaxOccurs 1 allow either no customer or one customer for each
                ' address view, never several.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The two pairs join on the first two key columns, using the same property name on
                ' both sides; the TargetToSource flag sets the propagation direction from the
                ' customer side to this view's side.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.TargetToSource))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.TargetToSource))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(ListPropertyInfo)

            ' Registration comes last, after every property has been added, so the schema appears
            ' in Schemas only once it is complete.
            Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared and Shadows, so it hides any shared PropertyDescriptors of the base: a call
        ''' through CustomerAddressViewList gets this version, and a call through the base type name
        ''' gets the base's. It returns descriptors for the item type, not for the list type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ItemType As Type
            Dim Method As Reflection.MethodInfo
            Dim ReturnDescriptors As System.ComponentModel.PropertyDescriptorCollection

            ' Resolved here again from the item interface because a Shared method has no instance
            ' and so cannot read _ItemType.
            ItemType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddressView))
            ' Static and Public together with FlattenHierarchy let a public shared
            ' PropertyDescriptors declared on a base class of the item type be found too. If more
            ' than one public shared overload had that name, GetMethod would raise
            ' AmbiguousMatchException.
            Method = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the descriptors come from TypeDescriptor for
            ' the item type instead.
            If Method Is Nothing Then
                Return TypeDescriptor.GetProperties(ItemType)
            Else
                ' Invoke gets Nothing as the target because the method is shared, and Nothing as
                ' the arguments, so a parameterless method is expected. A result that is not a
                ' PropertyDescriptorCollection raises InvalidCastException, while a Nothing result
                ' is passed back as Nothing.
                ReturnDescriptors = CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
                Return ReturnDescriptors
            End If

        End Function

#End Region

    End Class

End Namespace
