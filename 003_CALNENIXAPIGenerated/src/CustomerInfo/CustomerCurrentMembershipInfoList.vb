' Defines a bindable, serializable list of customer current-membership records and maps its items
' onto the CUS_CURRENT_MEMBERSHIP_INFO table through a schema built in code. The constructors pass
' straight to the base collection. InitializeClass gives the list a default name and looks up the
' concrete list and item types from their interfaces. InitializeSchema then uses the list
' interface recorded there to build the column mappings, keys, lengths, ranges and code lookups.
' The six-argument Fill writes the six key values into the shared Filter before handing off to the
' base Fill, and the typed members wrap base members with casts to and from the item interface.
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace CustomerInfo
    '''<summary>
    '''A collection of CustomerCurrentMembershipInfo objects.
    '''</summary>
    <System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of CustomerCurrentMembershipInfo objects."), _
    Serializable()> _
    Public Class CustomerCurrentMembershipInfoList
        Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
        Implements Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList
        #Region " Constructors / Destructors / Deserialization "

        #Region " Constructors "

        ''' <summary>
        ''' Adds nothing to the base constructor. No constructor in this class calls InitializeClass
        ''' or InitializeSchema, so that set-up runs only when base code invokes those overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Builds a list scoped by organization and organization unit. Both strings go to the base
        ''' unchanged, with no check here for Nothing or empty values. They are separate from the
        ''' OrganizationId and OrganizationUnitId arguments of the six-argument Fill, which writes
        ''' its own values into the filter.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Builds a named list attached to a parent business object. The name matters to
        ''' InitializeClass: a non-empty name is kept and an empty one is replaced with the class
        ''' name. So New("", parent) ends up named CustomerCurrentMembershipInfoList, provided the
        ''' base stores the argument as Name.
        ''' </summary>
        Public Sub New( _
             ByVal Name As String, _
             ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        #End Region

        #Region " Deserialization "

        ''' <summary>
        ''' This is the deserialization constructor, with the SerializationInfo/StreamingContext
        ''' signature that .NET formatters look for when rebuilding an ISerializable object. It
        ''' defers entirely to the base, so any state restored on deserialization is whatever the
        ''' base serialization code wrote and reads back.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        #End Region

        #End Region

        #Region " Initialization "

        ''' <summary>
        ''' Sets the identity of the list: its default name, its namespace enumeration value, and
        ''' the four type fields that tie the list and its items to their interfaces and to the
        ''' concrete types resolved for them. InitializeSchema reads _ListInterface, so this has to
        ''' have run before it.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced; a name supplied through the (Name, ParentObject)
            ' constructor survives. Name must not be Nothing here, because .Length on Nothing
            ' throws NullReferenceException rather than counting as empty.
            If Me.Name.Length = 0 Then Me.Name = "CustomerCurrentMembershipInfoList"

            ' Tags the list with the CustomerInfo value of the namespace enumeration, matching the
            ' namespace this class is declared in.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            ' The list interface is stored before the next line passes it to
            ' GetAPITypeForInterface. Swapping the two lines would pass Nothing to the lookup.
            _ListInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList)
            ' The concrete list type is not hard-coded. It is whatever App.GetAPITypeForInterface
            ' maps the interface to, so it need not be this class itself.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' Items use the same two steps: store the interface, then look up the concrete item
            ' type from it. The typed Item, AddNew, CreateNew and Remove members all cast through
            ' ICustomerCurrentMembershipInfo, so the resolved item type must implement that
            ' interface or those casts throw InvalidCastException.
            _ItemInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        #End Region

        #Region " Extended Properties "

        ''' <summary>
        ''' Shadows the base Item, so callers holding this class get the item interface directly; a
        ''' caller using a base-class reference still reaches the base Item. Out-of-range indexes
        ''' return Nothing instead of throwing. With 3 items, indexes 0 to 2 return an item, while
        ''' -1 and 3 both return Nothing, so callers must test for Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo
            Get
                ' VB's And evaluates both comparisons without short-circuiting, which is harmless
                ' here because neither side can throw. The upper bound is read from Items.Count on
                ' each call, so the check follows the list as it grows or shrinks.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' CType throws InvalidCastException if an element stored in the list does not
                    ' implement the item interface, for example one added through a base-class Add
                    ' that accepts any IBusinessObject.
                    Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        #End Region

        #Region " Extended Public Methods "

        ''' <summary>
        ''' Loads the list for one six-part key. The parameters line up, in order, with the six
        ''' schema properties that carry KeyPosition 1 to 6. Each filter name is the property Name
        ''' from the schema, not its ColumnName, so renaming a schema property means changing its
        ''' string here too.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal BillMasterCustomerId As String, ByVal BillSubCustomerId As Integer)
            ' Reset comes first, so this call's six criteria go into a freshly reset filter rather
            ' than after those of an earlier Fill on the same list. Every call therefore supplies
            ' all six values again.
            Filter.Reset()
            ' String key values are added exactly as given. Nothing here applies the padding or
            ' upper-casing that the schema declares for MasterCustomerId, so "abc" reaches the
            ' filter as "abc" unless Filter.Add or Fill applies those rules.
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' CStr turns the Integer into plain decimal text with no padding: 0 becomes "0", 7
            ' becomes "7", and -1 becomes "-1". Nothing here checks the value against the schema
            ' range of 0 to 999 before it enters the filter.
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' The bill-to pair is part of the key, so the same ship-to customer with two different
            ' bill-to customers gives two different filters. Both bill-to values must be passed
            ' even when they equal the ship-to values.
            Filter.Add("BillMasterCustomerId", BillMasterCustomerId)
            ' Uses the same conversion as SubCustomerId, so BillSubCustomerId 12 is added as "12".
            Filter.Add("BillSubCustomerId", CStr(BillSubCustomerId))
            ' Hands off to the parameterless base Fill only after all six criteria are in the
            ' filter. Calling it before the Add calls would run it against the just-reset filter.
            Fill()
        End Sub

        #End Region

        #Region "Methods"

        ''' <summary>
        ''' Typed add. The item goes to the base Add as IBusinessObject, and the result is Count -
        ''' 1, read after the add. That is the new item's index only if the base appends at the end;
        ''' for example, adding to a list of 4 items returns 4. Any value the base Add produces is
        ''' not used.
        ''' </summary>
        Public Function Add(ByVal Item As Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo) As Integer
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' A typed wrapper over the base AddNew that only casts the result. Creating and placing
        ''' the item, and any new-object marking, are left entirely to the base. The cast passes
        ''' Nothing through unchanged and throws InvalidCastException for an object that does not
        ''' implement the item interface.
        ''' </summary>
        Public Function AddNew() As Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo
            Return CType(MyBase.AddNew,Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it new itself, unlike AddNew, which
        ''' leaves that to the base. Whether the item is also placed in the list is decided by
        ''' BaseCreateNew, not here.
        ''' </summary>
        Public Function CreateNew() As Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo
            ' Held as IBusinessObject because IsNewObjectFlag is set through that interface,
            ' before the cast to the item interface.
            Dim item As Global.CALNENIX.API.Core.IBusinessObject

            item = MyBase.BaseCreateNew
            ' The caller receives the object already flagged as new. If BaseCreateNew returned
            ' Nothing, this line throws NullReferenceException before the cast is reached.
            item.IsNewObjectFlag = True
            Return CType(item,Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo)
        End Function

        Public Sub Remove(ByVal Item As Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo)
            ' Casts back to IBusinessObject for the base Remove. Nothing converts to Nothing, and
            ' the handling of an item that is not in the list is decided by the base.
            MyBase.Remove(CType(Item,IBusinessObject))
        End Sub

        #End Region

        #Region " Shared Methods "

        #End Region

        #Region " Schema "

        ''' <summary>
        ''' Builds the single Schema that maps this list's items onto the database: its name, item
        ''' caption, table, and one property-info object per column, added in the order written.
        ''' Reading _ListInterface.FullName requires InitializeClass to have run first; otherwise
        ''' FullName is read from Nothing and throws NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema

            ' A new Schema object is built on every call. If this ran twice on the same list,
            ' Schemas.Add would receive two separate schema objects.
            schema = New Global.CALNENIX.API.Core.Schema()
            With schema
                ' The schema takes the full name of the list interface,
                ' CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList, and not the
                ' concrete type that GetAPITypeForInterface resolved.
                .Name = _ListInterface.FullName
                .ItemCaption = "Customer Current Membership Info"
                .TableName = "CUS_CURRENT_MEMBERSHIP_INFO"
                ' Declares the mapped object to be a table named CUS_CURRENT_MEMBERSHIP_INFO. Each
                ' property block below supplies the column it reads and writes.
                .DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

                ' Every block below creates a property-info object, sets it up inside a nested
                ' With, then adds it with the outer With's .Add. Inside the nested With a leading
                ' dot refers to the property object; after End With it refers to the schema again.
                ' This first block is key part 1 of 6: the required ship-to master customer ID.
                Dim masterCustomerId As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With masterCustomerId
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Ship-To ID"
                    .Description = "This value property displays the master customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' Only the first six properties get a KeyPosition, numbered 1 to 6. Every
                    ' later property sets none, so the key is exactly the six values the typed
                    ' Fill filters on.
                    .KeyPosition = 1
                    ' MaxLength is copied from ApplicationRuntimeParameters.CustomerIDLength when
                    ' the schema is built. A schema built after that parameter changes picks up
                    ' the new length; one already built keeps the value read here.
                    .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    ' The c suffix makes "0"c a Char literal, which is what PaddingCharacter
                    ' receives. Dropping it would give a String instead.
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                ' This .Add is the schema's Add, because the inner With has ended. Inside the
                ' inner With the dot would bind to the property object instead.
                .Add(masterCustomerId)

                ' Key part 2: the ship-to sub customer ID, an Int32 that is required and limited
                ' to 0 through 999. The caption "Sub ID" is also used by BillSubCustomerId and
                ' CorpSubCustomer, so captions cannot tell these three apart; look properties up
                ' by Name.
                Dim subCustomerId As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With subCustomerId
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Sub ID"
                    .Description = "This value property displays the sub customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                ' The key columns are added in the same order as their KeyPosition values, so the
                ' six key parts also come first in the schema's property list.
                .Add(subCustomerId)

                ' Key part 3: organization, required, upper-cased, at most 8 characters.
                ' OrganizationUnitId, key part 4, uses the same length, case rule and TypeRef ORG.
                Dim organizationId As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With organizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Organization"
                    .Description = "This value property displays the organization name."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 3
                    .MaxLength = 8
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(organizationId)

                Dim organizationUnitId As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With organizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 4
                    .MaxLength = 8
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORG"
                End With
                .Add(organizationUnitId)

                ' Key part 5: the bill-to master customer ID. It is set up exactly like
                ' MasterCustomerId, with the run-time length, upper case, left padding with "0"
                ' and TypeRef CUSTOMER_ID, but maps to BILL_MASTER_CUSTOMER_ID.
                Dim billMasterCustomerId As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With billMasterCustomerId
                    .Name = "BillMasterCustomerId"
                    .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Bill-To ID"
                    .Description = "This value property displays the bill-to master customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 5
                    .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(billMasterCustomerId)

                ' Key part 6, the last key part: the bill-to sub customer ID, required and limited
                ' to 0 through 999, matching SubCustomerId.
                Dim billSubCustomerId As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With billSubCustomerId
                    .Name = "BillSubCustomerId"
                    .ColumnName = "BILL_SUB_CUSTOMER_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Sub ID"
                    .Description = "This value property displays the bill-to sub customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 6
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(billSubCustomerId)

                ' The first non-key property: the ship-to name, required, up to 80 characters. Its
                ' TypeRef is varchar, while the bill-to name that follows, also required and also
                ' 80 characters, uses FULL_NAME.
                Dim labelName As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With labelName
                    .Name = "LabelName"
                    .ColumnName = "LABEL_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Ship-To Name"
                    .Description = "This value property displays the Ship-To Name."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 80
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                .Add(labelName)

                Dim billLabelName As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With billLabelName
                    .Name = "BillLabelName"
                    .ColumnName = "BILL_LABEL_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Bill-To Name"
                    .Description = "This value property displays the Bill-To name."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 80
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "FULL_NAME"
                End With
                .Add(billLabelName)

                ' MembershipGroupDescription, like most of the properties after it, does not set
                ' IsRequired, whereas every key column and both name columns set it to True.
                ' Because IsRequired is only ever assigned True in this schema, searching for that
                ' line finds every required column.
                Dim membershipGroupDescription As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With membershipGroupDescription
                    .Name = "MembershipGroupDescription"
                    .ColumnName = "MBR_GROUP_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Description"
                    .Description = "This value property displays the description of the membership group."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(membershipGroupDescription)

                ' OrderDate is the only date property in the schema that sets IsRequired.
                ' InvoiceDate, the three cycle dates, NationalSinceDate, AddedOn and ChangedOn do
                ' not, and no date property declares a minimum or maximum.
                Dim orderDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With orderDate
                    .Name = "OrderDate"
                    .ColumnName = "ORDER_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Order Date"
                    .Description = "This value property displays the order date."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(orderDate)

                ' Batch is optional, upper-cased, at most 10 characters, and has no padding
                ' settings.
                Dim batch As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With batch
                    .Name = "Batch"
                    .ColumnName = "BATCH"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Batch"
                    .Description = "This value property displays the batch."
                    .IsValueType = True
                    .MaxLength = 10
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "BATCH_ID"
                End With
                .Add(batch)

                ' Seven order-number properties share this pattern: national, Chapter 1, Chapter
                ' 2, Section 1, Section 2, corporate, and national original. Each is a String of
                ' at most 10 characters with TypeRef ORDER_NO, left padding with "0" and
                ' PaddingPrefix "1". How the prefix and padding combine is decided by whatever
                ' code applies the schema.
                Dim nationalOrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalOrderNumber
                    .Name = "NationalOrderNumber"
                    .ColumnName = "NATIONAL_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Order Number"
                    .Description = "This value property displays the national order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(nationalOrderNumber)

                ' Order line numbers are Int32 values with DefaultValue 0 and a range of -999 to
                ' 999, so negative line numbers fall inside the declared range. The national
                ' original line number has the same range but sets no DefaultValue.
                Dim nationalOrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With nationalOrderLineNumber
                    .Name = "NationalOrderLineNumber"
                    .ColumnName = "NATIONAL_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Line"
                    .Description = "This value property displays the order line number."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(nationalOrderLineNumber)

                ' Each membership level set (National, Chapter 1, Chapter 2, Section 1, Section 2
                ' and Corporate National) has three 12-character level strings with TypeRef
                ' MBR_LEVEL. None of the eighteen is required or upper-cased.
                Dim nationalLevel1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalLevel1
                    .Name = "NationalLevel1"
                    .ColumnName = "NATIONAL_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Level 1"
                    .Description = "This value property displays National Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(nationalLevel1)

                Dim nationalLevel2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalLevel2
                    .Name = "NationalLevel2"
                    .ColumnName = "NATIONAL_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Level 2"
                    .Description = "This value property displays National Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(nationalLevel2)

                Dim nationalLevel3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalLevel3
                    .Name = "NationalLevel3"
                    .ColumnName = "NATIONAL_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Level 3"
                    .Description = "This value property displays National Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(nationalLevel3)

                ' Every per-membership description is 50 characters with TypeRef
                ' MEDIUM_DESCRIPTION, the same as MembershipGroupDescription.
                Dim nationalDescription As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalDescription
                    .Name = "NationalDescription"
                    .ColumnName = "NATIONAL_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Description"
                    .Description = "This value property displays the national description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(nationalDescription)

                ' NationalProductId is an Int64 with default 0 and range 0 to 999999999999. That
                ' upper bound of twelve nines exceeds Int32.MaxValue (2147483647), so VB types the
                ' literal as Long, and it fits only the System.Int64 set as this property's Type.
                Dim nationalProductId As Global.CALNENIX.API.Core.LongValuePropertyInfo = New Global.CALNENIX.API.Core.LongValuePropertyInfo()
                With nationalProductId
                    .Name = "NationalProductId"
                    .ColumnName = "NATIONAL_PRODUCT_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Product ID"
                    .Description = "This value property displays the national product ID."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(nationalProductId)

                ' InvoiceNumber pads to 10 characters with "0" like the order numbers, but it has
                ' its own TypeRef, INVOICE_NO, and does not take their "1" prefix.
                Dim invoiceNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With invoiceNumber
                    .Name = "InvoiceNumber"
                    .ColumnName = "INVOICE_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Invoice Number"
                    .Description = "This value property displays the invoice number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "INVOICE_NO"
                End With
                .Add(invoiceNumber)

                ' The invoice date and the three cycle dates (begin, end, grace) are all optional
                ' DateTime properties with TypeRef datetime. Nothing in this schema relates begin,
                ' end and grace to one another.
                Dim invoiceDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With invoiceDate
                    .Name = "InvoiceDate"
                    .ColumnName = "INVOICE_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Invoice Date"
                    .Description = "This value property displays the invoice date for the membership cycle."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(invoiceDate)

                Dim cycleBeginDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With cycleBeginDate
                    .Name = "CycleBeginDate"
                    .ColumnName = "CYCLE_BEGIN_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Begin Date"
                    .Description = "This value property displays the beginning date of the membership cycle."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(cycleBeginDate)

                Dim cycleEndDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With cycleEndDate
                    .Name = "CycleEndDate"
                    .ColumnName = "CYCLE_END_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "End Date"
                    .Description = "This value property displays the end date of the membership cycle."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(cycleEndDate)

                Dim graceDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With graceDate
                    .Name = "GraceDate"
                    .ColumnName = "GRACE_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Grace Date"
                    .Description = "This value property displays the grace date of the membership cycle."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(graceDate)

                Dim nationalSinceDate As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With nationalSinceDate
                    .Name = "NationalSinceDate"
                    .ColumnName = "NATIONAL_SINCE_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Member since"
                    .Description = "This value property displays the year that the customer became a member."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(nationalSinceDate)

                ' The chapter properties come as two parallel sets: Chapter 1 under CHAPTER_
                ' columns and Chapter 2 under CHAPTER2_ columns. Each set has an order number, a
                ' line, three levels and a description. The Chapter 1 property names carry no
                ' digit (ChapterOrderNumber, ChapterLevel1) even though their captions say Chapter
                ' 1.
                Dim chapterOrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapterOrderNumber
                    .Name = "ChapterOrderNumber"
                    .ColumnName = "CHAPTER_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 1 Order Number"
                    .Description = "This value property displays the Chapter 1 order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(chapterOrderNumber)

                Dim chapterOrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With chapterOrderLineNumber
                    .Name = "ChapterOrderLineNumber"
                    .ColumnName = "CHAPTER_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Line"
                    .Description = "This value property displays the chapter order line number."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(chapterOrderLineNumber)

                Dim chapterLevel1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapterLevel1
                    .Name = "ChapterLevel1"
                    .ColumnName = "CHAPTER_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 1 Level 1"
                    .Description = "This value property displays Chapter 1 Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapterLevel1)

                Dim chapterLevel2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapterLevel2
                    .Name = "ChapterLevel2"
                    .ColumnName = "CHAPTER_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 1 Level 2"
                    .Description = "This value property displays Chapter 1 Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapterLevel2)

                Dim chapterLevel3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapterLevel3
                    .Name = "ChapterLevel3"
                    .ColumnName = "CHAPTER_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 1 Level 3"
                    .Description = "This value property displays Chapter 1 Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapterLevel3)

                Dim chapterDescription As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapterDescription
                    .Name = "ChapterDescription"
                    .ColumnName = "CHAPTER_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 1 Description"
                    .Description = "This value property displays the Chapter 1 description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(chapterDescription)

                ' Chapter 2 repeats the Chapter 1 settings column for column, under CHAPTER2_
                ' names.
                Dim chapter2OrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapter2OrderNumber
                    .Name = "Chapter2OrderNumber"
                    .ColumnName = "CHAPTER2_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 2 Order Number"
                    .Description = "This value property displays the Chapter 2 order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(chapter2OrderNumber)

                Dim chapter2OrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With chapter2OrderLineNumber
                    .Name = "Chapter2OrderLineNumber"
                    .ColumnName = "CHAPTER2_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Line"
                    .Description = "This value property displays the Chapter 2 order line number."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(chapter2OrderLineNumber)

                Dim chapter2Level1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapter2Level1
                    .Name = "Chapter2Level1"
                    .ColumnName = "CHAPTER2_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 2 Level 1"
                    .Description = "This value property displays Chapter 2 Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapter2Level1)

                Dim chapter2Level2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapter2Level2
                    .Name = "Chapter2Level2"
                    .ColumnName = "CHAPTER2_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 2 Level 2"
                    .Description = "This value property displays Chapter 2 Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapter2Level2)

                Dim chapter2Level3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapter2Level3
                    .Name = "Chapter2Level3"
                    .ColumnName = "CHAPTER2_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 2 Level 3"
                    .Description = "This value property displays the Chapter 2 Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(chapter2Level3)

                Dim chapter2Description As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With chapter2Description
                    .Name = "Chapter2Description"
                    .ColumnName = "CHAPTER2_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Chapter 2 Description"
                    .Description = "This value property displays the chapter 2 description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(chapter2Description)

                ' Section 1 and Section 2 follow the same six-property pattern as the chapters,
                ' with SECTION_ and SECTION2_ column prefixes. As with the chapters, the Section 1
                ' property names carry no digit.
                Dim sectionOrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With sectionOrderNumber
                    .Name = "SectionOrderNumber"
                    .ColumnName = "SECTION_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 1 Order Number"
                    .Description = "This value property displays the Section 1 order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(sectionOrderNumber)

                Dim sectionOrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With sectionOrderLineNumber
                    .Name = "SectionOrderLineNumber"
                    .ColumnName = "SECTION_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Line"
                    .Description = "This value property displays the section order line number."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(sectionOrderLineNumber)

                Dim sectionLevel1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With sectionLevel1
                    .Name = "SectionLevel1"
                    .ColumnName = "SECTION_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 1 Level 1"
                    .Description = "This value property displays Section 1 Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(sectionLevel1)

                Dim sectionLevel2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With sectionLevel2
                    .Name = "SectionLevel2"
                    .ColumnName = "SECTION_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 1 Level 2"
                    .Description = "This value property displays Section 1 Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(sectionLevel2)

                Dim sectionLevel3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With sectionLevel3
                    .Name = "SectionLevel3"
                    .ColumnName = "SECTION_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 1 Level 3"
                    .Description = "This value property displays Section 1 Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(sectionLevel3)

                Dim sectionDescription As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With sectionDescription
                    .Name = "SectionDescription"
                    .ColumnName = "SECTION_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 1 Description"
                    .Description = "This value property displays the Section 1 description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(sectionDescription)

                Dim section2OrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With section2OrderNumber
                    .Name = "Section2OrderNumber"
                    .ColumnName = "SECTION2_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 2 Order Number"
                    .Description = "This value property displays the Section 2 order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(section2OrderNumber)

                Dim section2OrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With section2OrderLineNumber
                    .Name = "Section2OrderLineNumber"
                    .ColumnName = "SECTION2_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Line"
                    .Description = "This value property displays the Section 2 order line number."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(section2OrderLineNumber)

                Dim section2Level1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With section2Level1
                    .Name = "Section2Level1"
                    .ColumnName = "SECTION2_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 2 Level 1"
                    .Description = "This value property displays Section 2 Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(section2Level1)

                Dim section2Level2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With section2Level2
                    .Name = "Section2Level2"
                    .ColumnName = "SECTION2_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 2 Level 2"
                    .Description = "This value property displays Section 2 Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(section2Level2)

                Dim section2Level3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With section2Level3
                    .Name = "Section2Level3"
                    .ColumnName = "SECTION2_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 2 Level 3"
                    .Description = "This value property displays Section 2 Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(section2Level3)

                Dim section2Description As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With section2Description
                    .Name = "Section2Description"
                    .ColumnName = "SECTION2_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Section 2 Description"
                    .Description = "This value property displays the Section 2 Description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(section2Description)

                ' AssociateFlag is the schema's only Boolean property and defaults to False. Its
                ' Type is System.Boolean while its TypeRef is YES_NO, so the .NET type and the
                ' type reference are given separately.
                Dim associateFlag As Global.CALNENIX.API.Core.BooleanValuePropertyInfo = New Global.CALNENIX.API.Core.BooleanValuePropertyInfo()
                With associateFlag
                    .Name = "AssociateFlag"
                    .ColumnName = "ASSOCIATE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Associate"
                    .Description = "This value property allows setting the AssociateFlag."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(associateFlag)

                ' The corporate group holds an order number and line shaped like the others, plus
                ' a corporate ship-to customer and sub customer, three corporate national levels
                ' and a description.
                Dim corpOrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpOrderNumber
                    .Name = "CorpOrderNumber"
                    .ColumnName = "CORP_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate Order Number"
                    .Description = "This value property displays the corporate order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(corpOrderNumber)

                Dim corpOrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With corpOrderLineNumber
                    .Name = "CorpOrderLineNumber"
                    .ColumnName = "CORP_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate Line"
                    .Description = "This value property displays the Corporate Line."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(corpOrderLineNumber)

                ' CorpMasterCustomer repeats the MasterCustomerId settings: run-time
                ' CustomerIDLength, upper case, and left padding with "0". It is not required and
                ' has no key position.
                Dim corpMasterCustomer As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpMasterCustomer
                    .Name = "CorpMasterCustomer"
                    .ColumnName = "CORP_MASTER_CUST"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate Ship-To ID"
                    .Description = "This value property displays the corporate master customer ID."
                    .IsValueType = True
                    .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(corpMasterCustomer)

                ' CorpSubCustomer allows -999 to 999, while SubCustomerId and BillSubCustomerId
                ' allow only 0 to 999. So -1 is in range here but not for the other two sub IDs.
                ' It also sets no DefaultValue.
                Dim corpSubCustomer As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With corpSubCustomer
                    .Name = "CorpSubCustomer"
                    .ColumnName = "CORP_SUB_CUST"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Sub ID"
                    .Description = "This value property displays the corporate sub customer ID."
                    .IsValueType = True
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(corpSubCustomer)

                Dim corpNationalLevel1 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpNationalLevel1
                    .Name = "CorpNationalLevel1"
                    .ColumnName = "CORP_NATIONAL_LEVEL1"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate National Level 1"
                    .Description = "This value property displays the Corporate National Level 1."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(corpNationalLevel1)

                Dim corpNationalLevel2 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpNationalLevel2
                    .Name = "CorpNationalLevel2"
                    .ColumnName = "CORP_NATIONAL_LEVEL2"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate National Level 2"
                    .Description = "This value property displays the Corporate National Level 2."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(corpNationalLevel2)

                Dim corpNationalLevel3 As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpNationalLevel3
                    .Name = "CorpNationalLevel3"
                    .ColumnName = "CORP_NATIONAL_LEVEL3"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corporate National Level 3"
                    .Description = "This value property displays the Corporate National Level 3."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MBR_LEVEL"
                End With
                .Add(corpNationalLevel3)

                Dim corpNationalDescription As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With corpNationalDescription
                    .Name = "CorpNationalDescription"
                    .ColumnName = "CORP_NATIONAL_DESCR"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Corp National Description"
                    .Description = "This value property displays the Corporate National Description."
                    .IsValueType = True
                    .MaxLength = 50
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(corpNationalDescription)

                ' These are the audit columns. AddedBy (ADDOPER) is required and upper-cased, at
                ' most 20 characters; ChangedBy (MODOPER) has the same length and case rule but is
                ' optional. Neither AddedOn nor ChangedOn is required, and nothing in this schema
                ' fills any of the four in.
                Dim addedBy As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With addedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(addedBy)

                Dim addedOn As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With addedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(addedOn)

                Dim changedBy As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With changedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(changedBy)

                Dim changedOn As Global.CALNENIX.API.Core.DateValuePropertyInfo = New Global.CALNENIX.API.Core.DateValuePropertyInfo()
                With changedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(changedOn)

                ' ConcurrencyId has the same Int64 shape as NationalProductId: range 0 to
                ' 999999999999 and a declared default of 0.
                Dim concurrencyId As Global.CALNENIX.API.Core.LongValuePropertyInfo = New Global.CALNENIX.API.Core.LongValuePropertyInfo()
                With concurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .DefaultValue = 0
                    .MinValue = 0
                    .MaxValue = 999999999999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(concurrencyId)

                ' The national original order pair repeats the national order number and line
                ' settings, except that the line declares no DefaultValue.
                Dim nationalOriginalOrderNumber As Global.CALNENIX.API.Core.StringValuePropertyInfo = New Global.CALNENIX.API.Core.StringValuePropertyInfo()
                With nationalOriginalOrderNumber
                    .Name = "NationalOriginalOrderNumber"
                    .ColumnName = "NATIONAL_ORIG_ORDER_NO"
                    .Type = GetType(System.String)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Original Order Number"
                    .Description = "This value property displays the national original order number."
                    .IsValueType = True
                    .MaxLength = 10
                    .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.LeftPad
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "ORDER_NO"
                End With
                .Add(nationalOriginalOrderNumber)

                Dim nationalOriginalOrderLineNumber As Global.CALNENIX.API.Core.IntegerValuePropertyInfo = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo()
                With nationalOriginalOrderLineNumber
                    .Name = "NationalOriginalOrderLineNumber"
                    .ColumnName = "NATIONAL_ORIG_ORDER_LINE_NO"
                    .Type = GetType(System.Int32)
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Value
                    .Caption = "National Original Line"
                    .Description = "This value property displays the national original order line number. "
                    .IsValueType = True
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .TypeRef = "numeric"
                End With
                .Add(nationalOriginalOrderLineNumber)

                ' Code properties differ from the value properties above. Their PropertyType is
                ' Code, their .NET type is AppCode, they set no MaxLength or TypeRef, and each has
                ' two CodeParameter entries: Subsystem "CUS" and a Type that selects the code
                ' list. MemberGroup is the only one of the four code properties that is required.
                Dim memberGroup As Global.CALNENIX.API.Core.CodePropertyInfo = New Global.CALNENIX.API.Core.CodePropertyInfo()
                With memberGroup
                    .Name = "MemberGroup"
                    .ColumnName = "MEMBER_GROUP"
                    .IsValueType = True
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(Global.CALNENIX.API.Core.AppCode)
                    .Caption = "Member Group"
                    .Description = "This code property displays the Member Group."
                    .IsRequired = True
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    ' Each CodeParameter takes a name, a value and a Boolean; every parameter in
                    ' this schema passes False for the Boolean.
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Type", "MEMBER_GROUP", False))
                End With
                .Add(memberGroup)

                ' The national rate structure, national rate code and fulfill status properties
                ' are optional code lookups in subsystem CUS. The rate code's Type is
                ' NATIONAL_RATE, not NATIONAL_RATE_CODE, so Type strings cannot be derived from
                ' property names.
                Dim nationalRateStructure As Global.CALNENIX.API.Core.CodePropertyInfo = New Global.CALNENIX.API.Core.CodePropertyInfo()
                With nationalRateStructure
                    .Name = "NationalRateStructure"
                    .ColumnName = "NATIONAL_RATE_STRUCTURE"
                    .IsValueType = True
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(Global.CALNENIX.API.Core.AppCode)
                    .Caption = "National Rate Structure"
                    .Description = "This code property displays the National Rate Structure."
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Type", "NATIONAL_RATE_STRUCTURE", False))
                End With
                .Add(nationalRateStructure)

                Dim nationalRateCode As Global.CALNENIX.API.Core.CodePropertyInfo = New Global.CALNENIX.API.Core.CodePropertyInfo()
                With nationalRateCode
                    .Name = "NationalRateCode"
                    .ColumnName = "NATIONAL_RATE_CODE"
                    .IsValueType = True
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(Global.CALNENIX.API.Core.AppCode)
                    .Caption = "National Rate Code"
                    .Description = "This code property displays the National Rate code."
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Type", "NATIONAL_RATE", False))
                End With
                .Add(nationalRateCode)

                ' FulfillStatusCode is added last, so it is the final entry in the schema's
                ' property order.
                Dim fulfillStatusCode As Global.CALNENIX.API.Core.CodePropertyInfo = New Global.CALNENIX.API.Core.CodePropertyInfo()
                With fulfillStatusCode
                    .Name = "FulfillStatusCode"
                    .ColumnName = "FULFILL_STATUS_CODE"
                    .IsValueType = True
                    .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
                    .Type = GetType(Global.CALNENIX.API.Core.AppCode)
                    .Caption = "Fulfill Status"
                    .Description = "This code property displays the Fulfill Status code."
                    .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
                    .Parameters.Add(New Global.CALNENIX.API.Core.CodeParameter("Type", "FULFILL_STATUS", False))
                End With
                .Add(fulfillStatusCode)

            End With

            ' The schema is added to Schemas only after every property has been attached, and once
            ' per call of this method.
            Schemas.Add(schema)

        End Sub

        #End Region

        #Region " Property Descriptors "

        ''' <summary>
        ''' Shared, so it can be called without a list instance. It returns the property descriptors
        ''' of the item type, not of the list: it looks up the concrete type from the item interface
        ''' and uses that type's own public static PropertyDescriptors if there is one.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As System.Type
            Dim m As System.Reflection.MethodInfo

            ' If GetAPITypeForInterface returns Nothing, the next statement throws
            ' NullReferenceException on t.GetMethod; there is no fallback for an unresolved type.
            t = [Global].App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfo))
            ' Static Or Public Or FlattenHierarchy finds a public shared PropertyDescriptors
            ' declared on the item type or inherited from a base class. Looking up by name alone
            ' throws AmbiguousMatchException if more than one overload has that name.
            m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public _
                 Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' Casting to Object makes Is compare the plain reference with Nothing. When no such
            ' method exists, TypeDescriptor.GetProperties(t) supplies the type's properties as the
            ' component model describes them.
            If CType(m, Object) Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Passing Nothing as the target suits a shared method, and Nothing as the
                ' arguments suits one with no parameters; a method that takes parameters fails
                ' with TargetParameterCountException. A result that is not a
                ' PropertyDescriptorCollection makes the CType throw InvalidCastException.
                Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

        #End Region

    End Class

End Namespace
