' Builds and serves the collection of marketing mail master records. InitializeClass names the
' collection and resolves the concrete list and item types through the application's
' interface-to-type mapping. InitializeSchema then uses the list interface set in that step to
' describe table MKT_MAIL_MASTER: its key and data columns, limits, code lookups, owned child
' lists, related-record links and properties with no column. Fill narrows loading to one
' organization, unit and key code by rebuilding the filter before calling the parameterless Fill.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection's
' object-based members, and the shared PropertyDescriptors function supplies the filter property
' list. Option Strict is on, so every narrowing from the base object types is written as an
' explicit CType.
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces

Namespace MarketingInfo

    ''' <summary>
    ''' Collection of marketing mailing master records stored in table MKT_MAIL_MASTER. Each record
    ''' is keyed by organization, org unit and key code. The schema built below defines columns,
    ''' validation, code lookups and links to related lists.
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <ListBindable(True)>
    <Description("A collection of MarketingMailMaster objects.")>
    Public Class MarketingMailMasters
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.MarketingInfo.IMarketingMailMasters

#Region "==   Constructors   =="

        ''' <summary>
        ''' Creates an empty collection with no organization or parent object. The base constructor
        ''' gets no arguments, and a default name comes from InitializeClass only if Name is still
        ''' empty when it runs.
        ''' </summary>
        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit straight to the base constructor. Nothing here
        ''' checks them, and they are separate from the OrganizationId and OrganizationUnitId values
        ''' that Fill puts into the filter.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' A name given here is kept, because InitializeClass only fills in a default when Name is
        ''' empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor, used to rebuild an instance of this Serializable class from
        ''' its stored state.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
                       context As System.Runtime.Serialization.StreamingContext)

            ' The SerializationInfo and StreamingContext go to the base unchanged. This class
            ' declares no fields of its own, so there is nothing extra to read back here.
            MyBase.New(info, context)

        End Sub

#End Region

#Region "==   Factory Methods   =="

        ''' <summary>
        ''' Sets the name, the namespace and the four type fields used by the rest of the class.
        ''' _ListInterface is read by InitializeSchema for the schema name. _ListType, _ItemType and
        ''' _ItemInterface are set here and not read again anywhere in this class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name gets the default, so a named child collection keeps the name it
            ' was created with.
            If Me.Name.Length = 0 Then _
                Me.Name = "MarketingMailMasters"
            ' NamespaceEnum.MarketingInfo matches both the MarketingInfo namespace this class is
            ' declared in and the API.MarketingInfo interfaces it implements.
            Me.CALNENIXNamespace = NamespaceEnum.MarketingInfo
            ' The list interface is stored before it is resolved, so the same Type object serves
            ' as the lookup key on the next statement and as the source of the schema name in
            ' InitializeSchema.
            _ListInterface = GetType(API.MarketingInfo.IMarketingMailMasters)
            ' Concrete list and item types are resolved from the application's interface-to-type
            ' mapping. Whatever type is registered for the interface is the one used.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the type that the indexer, AddNew and CreateNew cast to.
            ' PropertyDescriptors resolves the same interface again on its own, because a Shared
            ' method cannot read these instance fields.
            _ItemInterface = GetType(API.MarketingInfo.IMarketingMailMaster)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "==   Public Interface   =="

        ''' <summary>
        ''' Typed indexer over the base list. The bounds test reads Me.Items.Count and the cast uses
        ''' MyBase.Item. And, not AndAlso, evaluates both comparisons, which gives the same result
        ''' here because both are plain integer tests with no side effects. An element that does not
        ''' implement the item interface makes CType throw InvalidCastException.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As API.MarketingInfo.IMarketingMailMaster Implements CALNENIX.API.MarketingInfo.IMarketingMailMasters.Item

            Get
                ' An index below 0, or at or beyond Count, returns Nothing instead of throwing, so
                ' callers must test the result. Example: with 3 items, indexes 0 to 2 return items
                ' and 3 returns Nothing.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then _
                    Return CType(MyBase.Item(nIndex), API.MarketingInfo.IMarketingMailMaster)
                ' Reached for any index outside 0 to Count - 1. With an empty collection, every
                ' index lands here, including 0.
                Return Nothing
            End Get

        End Property

        ''' <summary>
        ''' Loads the mailings that match all three key values. The arguments go into the filter as
        ''' passed; an empty or Nothing value is not checked here.
        ''' </summary>
        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, KeyCode As String) Implements CALNENIX.API.MarketingInfo.IMarketingMailMasters.Fill

            ' Clear earlier criteria first, so conditions from a previous Fill do not combine with
            ' these three.
            Me.Filter.Reset()
            ' Filter entries use the property names defined in InitializeSchema (OrganizationId,
            ' OrganizationUnitId, KeyCode), not the column names ORG_ID, ORG_UNIT_ID and KEY_CODE.
            ' Renaming a property in the schema means changing the name here as well.
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("KeyCode", KeyCode)
            ' Calls the parameterless Fill overload, which this method does not replace. It runs
            ' only after Reset and the three Add calls, so the load sees exactly these three
            ' criteria. Moving this call above the Add lines would load without them.
            Me.Fill()

        End Sub

        ''' <summary>
        ''' Shadows hides the base Add only for callers that hold a reference of this class type. A
        ''' call through a base-class reference reaches the base Add and skips this typed signature
        ''' and its returned index. If the base Add throws, no index is returned.
        ''' </summary>
        Public Shadows Function Add(Item As API.MarketingInfo.IMarketingMailMaster) As Integer Implements API.MarketingInfo.IMarketingMailMasters.Add

            ' The item must also be an IBusinessObject, or CType throws InvalidCastException.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns Count - 1 after the add, the last position. With 4 items before the call,
            ' the result is 4.
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Shadows the base AddNew with a typed return. Creation and insertion are left entirely to
        ''' the base AddNew. This method only casts the result, so an object without the item
        ''' interface makes CType throw InvalidCastException.
        ''' </summary>
        Public Shadows Function AddNew() As API.MarketingInfo.IMarketingMailMaster

            Return CType(MyBase.AddNew(), API.MarketingInfo.IMarketingMailMaster)

        End Function

        ''' <summary>
        ''' Builds through BaseCreateNew rather than the base AddNew, then sets IsNewObjectFlag
        ''' before returning. A caller that wants the object in the collection must pass it to Add
        ''' afterwards.
        ''' </summary>
        Public Shadows Function CreateNew() As API.MarketingInfo.IMarketingMailMaster

            ' Unlike AddNew, this method only creates the object and flags it as new. Nothing here
            ' places it in the collection.
            Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set on the IBusinessObject reference before the cast, so the returned
            ' object carries it whichever interface the caller later uses to reach it.
            newObject.IsNewObjectFlag = True
            Return CType(newObject, API.MarketingInfo.IMarketingMailMaster)

        End Function

        ''' <summary>
        ''' Overloads adds a typed Remove beside the base one. The item is cast to IBusinessObject
        ''' first, so an object that is not one throws InvalidCastException before anything is
        ''' removed.
        ''' </summary>
        Public Overloads Sub Remove(Item As API.MarketingInfo.IMarketingMailMaster)

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region "==   Defaults   =="

        ''' <summary>
        ''' Builds the single schema for this collection. Key and data columns come first, then code
        ''' lookups, then related lists, then properties with no column. The schema is registered on
        ''' Schemas only at the very end. Name, the property name, is what Fill and the
        ''' RelationshipPair entries refer to. ColumnName is the MKT_MAIL_MASTER column it maps to.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The same few locals are reused for every property below. Each block must assign a
            ' New instance before its With. Otherwise the previous definition would be changed
            ' again and added to the schema a second time.
            Dim schDef As ISchema
            Dim val As StringValuePropertyInfo
            Dim dtm As DateValuePropertyInfo
            Dim code As CodePropertyInfo
            Dim list As ListPropertyInfo
            ' Long is used for the counts and ConcurrencyId because their upper limits pass the
            ' Integer maximum. For example, 9999999999 is more than four times 2147483647.
            Dim lng As LongValuePropertyInfo
            ' Integer is enough for the control orders, whose range is only 0 to 4.
            Dim intgr As IntegerValuePropertyInfo
            Dim boolVal As BooleanValuePropertyInfo

            ' Nothing is registered until the final Schemas.Add. The schema therefore appears on
            ' the collection only once every property below has been added to it.
            schDef = New Schema()
            ' The schema name comes from _ListInterface, which is set only in InitializeClass.
            ' This method therefore needs InitializeClass to have run first; otherwise FullName is
            ' read from Nothing and throws.
            schDef.Name = _ListInterface.FullName
            schDef.ItemCaption = "Marketing Mail Master"
            ' TableName and DatabaseObjectType mark the source as a table named MKT_MAIL_MASTER.
            ' Each ColumnName set below names a column of that table.
            schDef.TableName = "MKT_MAIL_MASTER"
            schDef.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' OrganizationId 
            val = New StringValuePropertyInfo()
            With val
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' OrganizationId, OrganizationUnitId and KeyCode (key positions 1, 2 and 3) make
                ' up the record key. Fill and the Details, Broadcasts and FaxComments links all
                ' match on these three.
                .KeyPosition = 1
                ' At most 8 characters. OrganizationUnitId below has the same limit and the same
                ' uppercase rule.
                .MaxLength = 8
                ' The uppercase rule is set on this property. Fill's arguments go into the filter
                ' without passing through it.
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' Both organization fields share TypeRef ORG, while the third key part, KeyCode,
                ' uses varchar.
                .TypeRef = "ORG"
            End With
            schDef.Add(val)

            ' OrganizationUnitId 
            val = New StringValuePropertyInfo()
            With val
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' Second of the three key positions. ListInfo, StandardLetter, MarketHistoryInfo
                ' and the other organization-scoped links below also pair on this property.
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schDef.Add(val)

            'KeyCode
            val = New StringValuePropertyInfo()
            With val
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Key Code"
                .Description = "This value property displays the key code."
                .IsValueType = True
                ' KeyCode is auto-numbered, with the number generated before the record is saved.
                ' It cannot be changed on update, because the owned child lists carry it as part
                ' of their own key. At most 12 characters, uppercased.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                ' Twelve characters is four more than the two organization fields allow, so a full
                ' three-part key can hold 8 + 8 + 12 = 28 characters.
                .MaxLength = 12
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' KeyCode uses the generic varchar TypeRef rather than a code type like ListCode
                ' and MarketCode.
                .TypeRef = "varchar"
            End With
            schDef.Add(val)

            '  Description
            val = New StringValuePropertyInfo()
            With val
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                ' Description is required and limited to 255 characters.
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                ' Unlike the key fields, Description has no capitalization rule, so its text keeps
                ' the case it is given.
                .TypeRef = "LONG_DESCRIPTION"
            End With
            schDef.Add(val)

            'ProcessDate
            dtm = New DateValuePropertyInfo()
            With dtm
                .Name = "ProcessDate"
                .ColumnName = "PROCESS_DATE"
                ' Date is the Visual Basic alias for System.DateTime, which matches the datetime
                ' TypeRef used by all four date properties.
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Process Date"
                .Description = "This value property displays the process date."
                .IsValueType = True
                ' ProcessDate and MailDate are both required.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schDef.Add(dtm)

            'MailDate
            dtm = New DateValuePropertyInfo()
            With dtm
                .Name = "MailDate"
                .ColumnName = "MAIL_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Mail Date"
                .Description = "This value property displays the mail date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schDef.Add(dtm)

            'EmailControlOrder
            intgr = New IntegerValuePropertyInfo()
            With intgr
                .Name = "EmailControlOrder"
                .ColumnName = "EMAIL_CONTROL_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Email Control Order"
                .Description = "This value property displays the email control order."
                .IsValueType = True
                ' Every control order allows only 0 to 4. PhoneControlOrder below is the only one
                ' that is required and defaults to 0.
                .MinValue = 0
                .MaxValue = 4
                .AccessModifier = AccessModifiers.Public
                ' All four control orders here share TypeRef SORT_ORDER with PhoneControlOrder,
                ' which is declared further down.
                .TypeRef = "SORT_ORDER"
            End With
            schDef.Add(intgr)

            'FaxControlOrder
            intgr = New IntegerValuePropertyInfo()
            With intgr
                .Name = "FaxControlOrder"
                .ColumnName = "FAX_CONTROL_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fax Control Order"
                .Description = "This value property displays the fax control order."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            schDef.Add(intgr)

            'MergeControlOrder
            intgr = New IntegerValuePropertyInfo()
            With intgr
                .Name = "MergeControlOrder"
                .ColumnName = "MERGE_CONTROL_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Merge Control Order"
                .Description = "This value property displays the merge control order."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            schDef.Add(intgr)

            'LabelControlOrder
            intgr = New IntegerValuePropertyInfo()
            With intgr
                .Name = "LabelControlOrder"
                .ColumnName = "LABEL_CONTROL_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Label Control Order"
                .Description = "This value property displays the label control order."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            schDef.Add(intgr)

            'TelemarketFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "TelemarketFlag"
                .ColumnName = "TELEMARKET_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Telemarket"
                .Description = "This value property allows for the setting of the Telemarket flag."
                .IsValueType = True
                ' Every flag mapped to a column defaults to False except FollowListRulesFlag
                ' (True) and ExcludeDoNotCallFlag (no default).
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'RecordsProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "RecordsProcessed"
                .ColumnName = "RECORDS_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Records Processed"
                .Description = "This value property displays the records that have been processed."
                .IsValueType = True
                ' Processed counts are read-only on both insert and update, so values set through
                ' this object are not written. Each allows 0 to 9999999999 (ten digits).
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                ' RecordsProcessed allows fourteen digits, up to 99999999999999. That is well
                ' inside the range of Long.
                .MaxValue = 99999999999999
                .AccessModifier = AccessModifiers.Public
                ' RecordsProcessed shares TypeRef COUNT_LARGE with the other processed counts even
                ' though its MaxValue is four digits longer.
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'EmailProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "EmailProcessed"
                .ColumnName = "EMAIL_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Email Processed"
                .Description = "This value property displays the email that has been processed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                ' Ten nines, 9999999999, is above the Integer maximum of 2147483647, which is why
                ' each processed count is declared Long and set through a LongValuePropertyInfo.
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'FaxProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "FaxProcessed"
                .ColumnName = "FAX_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fax Processed"
                .Description = "This value property displays the fax that has been processed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'PhoneProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "PhoneProcessed"
                .ColumnName = "PHONE_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Phone Processed"
                .Description = "This value property displays the phone record processed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'MergeProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "MergeProcessed"
                .ColumnName = "MERGE_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Merge Processed"
                .Description = "This value property displays the merge record processed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'LabelProcessed
            lng = New LongValuePropertyInfo()
            With lng
                .Name = "LabelProcessed"
                .ColumnName = "LABEL_PROCESSED"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Label Processed"
                .Description = "This value property displays the label record processed."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_LARGE"
            End With
            schDef.Add(lng)

            'ExcludeDuplicateMarketFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "ExcludeDuplicateMarketFlag"
                .ColumnName = "EXCLUDE_DUP_MARKET_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Exclude Market Code Duplicates"
                .Description = "This value property allows for the setting of the Exclude Market Code Duplicates flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'FollowListRulesFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "FollowListRulesFlag"
                .ColumnName = "FOLLOW_LIST_RULES_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Follow List Rules"
                .Description = "This list property allows for the setting of the Follow List Rules flag."
                .IsValueType = True
                ' FollowListRulesFlag is the only flag in this schema that defaults to True.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'MergeFilePath
            val = New StringValuePropertyInfo()
            With val
                .Name = "MergeFilePath"
                .ColumnName = "MERGE_FILE_PATH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Merge File Path"
                .Description = "This value property displasy the merge file path."
                .IsValueType = True
                ' At most 200 characters with no capitalization rule. AttachmentFilePath further
                ' down sets no MaxLength and is uppercased.
                .MaxLength = 200
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FILE_PATH"
            End With
            schDef.Add(val)

            'SendersEmailAddress
            val = New StringValuePropertyInfo()
            With val
                .Name = "SendersEmailAddress"
                .ColumnName = "SENDERS_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sender Email"
                .Description = "This value property displays the sender's email address."
                .IsValueType = True
                ' Both the 100-character limit and the pattern below apply, so a value that
                ' matches the pattern can still exceed the length limit.
                .MaxLength = 100
                ' The address must be a local part of letters, digits, underscore, hyphen or dot,
                ' then @. After that comes either dotted domain labels ending in a 2 to 4 letter
                ' suffix, or a bracketed four-part numeric address. A 5-letter suffix fails, as
                ' does a local part with a plus sign.
                .ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            schDef.Add(val)

            'AddedBy
            val = New StringValuePropertyInfo()
            With val
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' AddedBy is required and ChangedBy is optional. Both are uppercased and limited
                ' to 20 characters.
                .MaxLength = 20
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' AddedBy, ChangedBy and AssignedTo all use TypeRef USER_ID. Only AddedBy and
                ' ChangedBy set a 20-character limit.
                .TypeRef = "USER_ID"
            End With
            schDef.Add(val)

            'AddedOn
            dtm = New DateValuePropertyInfo()
            With dtm
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                ' Unlike ProcessDate and MailDate, AddedOn is not required. Nothing in this schema
                ' gives it a value or a default.
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schDef.Add(dtm)

            'ChangedBy
            val = New StringValuePropertyInfo()
            With val
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schDef.Add(val)

            'ChangedOn
            dtm = New DateValuePropertyInfo()
            With dtm
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schDef.Add(dtm)

            'ConcurrencyId
            lng = New LongValuePropertyInfo()
            With lng
                ' Apart from its 0 to 999999999999 range, ConcurrencyId is an ordinary data value
                ' here, with no required or read-only flags set on it.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' Bounded to 0 through 999999999999 (twelve digits).
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schDef.Add(lng)

            'PhoneControlOrder
            intgr = New IntegerValuePropertyInfo()
            With intgr
                .Name = "PhoneControlOrder"
                .ColumnName = "PHONE_CONTROL_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Phone Control Order"
                .Description = "this value property displays the phone control order."
                .IsValueType = True
                ' It is required but defaults to 0, so a new record can be valid even if it is
                ' never set. The other four control orders have neither flag.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            schDef.Add(intgr)

            'CreateActivityFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "CreateActivityFlag"
                .ColumnName = "CREATE_ACTIVITY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Create Activity"
                .Description = "This value property allows for the setting of the Create Activity flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'ListCode
            val = New StringValuePropertyInfo()
            With val
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "List Code"
                .Description = "This value property displays the list code."
                .IsValueType = True
                ' ListCode and MarketCode set no MaxLength, unlike the key fields, so only their
                ' uppercase rule and read-only-on-update flag constrain them here.
                .IsRequired = True
                ' ListCode is required and fixed once inserted. ListInfo and ListHistoryInfo both
                ' join on it.
                .IsReadOnly.OnUpdate = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            schDef.Add(val)

            'MarketCode
            val = New StringValuePropertyInfo()
            With val
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Market Code"
                .Description = "This value property displays the market code."
                .IsValueType = True
                ' MarketCode is optional but fixed once inserted. MarketHistoryInfo joins on it.
                .IsReadOnly.OnUpdate = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            schDef.Add(val)

            'AssignedTo
            val = New StringValuePropertyInfo()
            With val
                .Name = "AssignedTo"
                .ColumnName = "ASSIGNED_TO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Assigned to"
                .Description = "This value property displays the name of the person this is assigned to."
                .IsValueType = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' Shares TypeRef USER_ID with AddedBy and ChangedBy, but sets no length limit and
                ' is not required.
                .TypeRef = "USER_ID"
                ' AssignedTo can be used in advanced search. SecurityUserInfo resolves it to a
                ' user.
                .IsAvailableforAdvancedSearch = True
            End With
            schDef.Add(val)

            'EmailMessageCode
            val = New StringValuePropertyInfo()
            With val
                .Name = "EmailMessageCode"
                .ColumnName = "email_message_code"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Email Message"
                .Description = "This value property displays the email message code."
                .IsValueType = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' EmailMessageInfo matches this value against the message's EmailMessageCode
                ' within the same organization and unit.
                .TypeRef = "CODE_CODE"
            End With
            schDef.Add(val)

            'AttachmentFilePath
            val = New StringValuePropertyInfo()
            With val
                .Name = "AttachmentFilePath"
                .ColumnName = "ATTACHMENT_FILE_PATH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Attached File Path"
                .Description = "This value property displays the path for the attached file."
                .IsValueType = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' Typed CODE_CODE and uppercased like the code fields. AttachmentFileInfo matches
                ' this value against a standard letter's LetterTypeCode.
                .TypeRef = "CODE_CODE"
            End With
            schDef.Add(val)

            'LyrisSegmentName
            val = New StringValuePropertyInfo()
            With val
                .Name = "LyrisSegmentName"
                .ColumnName = "LYRIS_SEGMENT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Lyris Segment Name"
                .Description = "This value property name of the Lyris segment."
                .IsValueType = True
                ' At most 60 characters and no capitalization rule, with the same varchar TypeRef
                ' as KeyCode.
                .MaxLength = 60
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schDef.Add(val)

            'LyrisSegmentFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "LyrisSegmentFlag"
                .ColumnName = "LYRIS_SEGMENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Lyris Segment Flag"
                .Description = "This value property allows for the setting of the Lyris Segment flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'ExcludeDoNotCallFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "ExcludeDoNotCallFlag"
                .ColumnName = "EXCLUDE_DO_NOT_CALL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Exclude Do Not Call"
                .Description = ""
                .IsValueType = True
                ' Among the flags mapped to a column, this is the only one with no DefaultValue,
                ' and its Description is an empty string.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            schDef.Add(boolVal)

            'DisplayName
            val = New StringValuePropertyInfo()
            With val
                .Name = "DisplayName"
                .ColumnName = "DISPLAY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Display Name"
                .Description = "This list property displays the display name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            schDef.Add(val)

            'StandardLetterId
            val = New StringValuePropertyInfo()
            With val
                .Name = "StandardLetterId"
                .ColumnName = "STANDARD_LETTER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Standard Letter Id"
                .Description = "This value property displays the standard letter id."
                .IsValueType = True
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                ' The StandardLetter link matches this value against LetterId, scoped by
                ' organization and unit.
                .TypeRef = "CODE_CODE"
            End With
            schDef.Add(val)

            'EmailMessageTemplate
            val = New StringValuePropertyInfo()
            With val
                .Name = "EmailMessageTemplate"
                .ColumnName = "EMAIL_MESSAGE_TEMPLATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Email Message Template"
                .Description = "Email Message Template used to process the List"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' No MaxLength is set, so the schema puts no size limit on the template text.
                .TypeRef = "EMAIL_BODY"
            End With
            schDef.Add(val)


            'AppealActivityCode (APP_SETUP)
            code = New CodePropertyInfo()
            With code
                ' LookupList with Type AppCode: the value is chosen from a code list that the two
                ' fixed Parameters narrow down.
                .Name = "AppealActivityCode"
                .ColumnName = "APPEAL_ACTIVITY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Appeal Type"
                .Description = "Appeal Activity Code"
                .AccessModifier = AccessModifiers.Public
                ' For code lookups, parameters marked False pass fixed values (subsystem and code
                ' type). These pick which entries of the code table are offered.
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "APPEAL_ACTIVITY", False))
            End With
            schDef.Add(code)

            'LabelFormatCode (APP_SETUP)
            code = New CodePropertyInfo()
            With code
                .Name = "LabelFormatCode"
                .ColumnName = "LABEL_FORMAT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Label Format"
                .Description = "Label Format Code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "LABEL_FORMAT", False))
            End With
            schDef.Add(code)

            'Lyris Template
            code = New CodePropertyInfo()
            With code
                .Name = "LyrisTemplate"
                .ColumnName = "LYRIS_TEMPLATE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Lyris Template"
                .Description = "Lyris Template"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "MKT", False))
                .Parameters.Add(New CodeParameter("TYPE", "LYRIS_TEMPLATE", False))
            End With
            schDef.Add(code)

            'Subsystem
            code = New CodePropertyInfo()
            With code
                ' Type AppSubsystem and no Parameters, so this lookup is not narrowed by any fixed
                ' or record value.
                .Name = "Subsystem"
                .ColumnName = "Subsystem"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "Subsystem"
                ' Subsystem cannot be changed after insert.
                .IsReadOnly.OnUpdate = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(code)

            'SendMode
            code = New CodePropertyInfo()
            With code
                .Name = "SendMode"
                .ColumnName = "SEND_MODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Send Mode"
                .Description = "This code property displays the send mode."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
                .Parameters.Add(New CodeParameter("Type", "SEND_MODE", False))
            End With
            schDef.Add(code)

            'Department
            code = New CodePropertyInfo()
            With code
                .Name = "Department"
                .ColumnName = "Department"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Department"
                .Description = "Department"
                ' Department cannot be changed after insert.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
                ' Department is the only AppCode lookup here whose Type parameter is written in
                ' mixed case ("Department").
                .Parameters.Add(New CodeParameter("Type", "Department", False))
            End With
            schDef.Add(code)


            'Appeal (CMP_APPEAL_SETUP)
            code = New CodePropertyInfo()
            With code
                .Name = "Appeal"
                .ColumnName = "Appeal"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                ' Appeal, Fund and Campaign each use a lookup type of their own (AppealList,
                ' FundList, CampaignList) rather than AppCode.
                .Type = GetType(AppealList)
                .Caption = "Appeal"
                .Description = "Appeal"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                ' Appeal, Fund and Campaign lookups pass ORG_ID and ORG_UNIT_ID marked True, which
                ' are this table's own column names. The options offered follow the record's
                ' organization and unit.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            schDef.Add(code)

            'Fund (FND_FUND_VS_MASTER)
            code = New CodePropertyInfo()
            With code
                .Name = "Fund"
                .ColumnName = "Fund"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(FundList)
                .Caption = "Fund"
                .Description = "Fund"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            schDef.Add(code)

            'Campaign (CMP_CAMPAIGN_SETUP)
            code = New CodePropertyInfo()
            With code
                .Name = "Campaign"
                .ColumnName = "Campaign"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(CampaignList)
                .Caption = "Campaign"
                .Description = "Campaign"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            schDef.Add(code)


            'ListDestination 
            code = New CodePropertyInfo()
            With code
                .Name = "ListDestination"
                .ColumnName = "LIST_DESTINATION"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "List Destination"
                .Description = "List Destination"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "LIST_DESTINATION", False))
                .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
                ' New records start with list destination "T".
                .DefaultValue = "T"
            End With
            schDef.Add(code)

            'CallTopicCode
            code = New CodePropertyInfo()
            With code
                .Name = "CallTopicCode"
                .ColumnName = "CALL_TOPIC_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppCode)
                .Caption = "Call Topic"
                .Description = "The code property identifies the call topic for the activity record being craeted."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                ' CallTopicCode and CallTopicSubcode pass the same Subsystem and Type values, so
                ' the subcode list draws on the same code type as the topic list.
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
            End With
            schDef.Add(code)

            'CallTopicSubcode
            code = New CodePropertyInfo()
            With code
                .Name = "CallTopicSubcode"
                .ColumnName = "CALL_TOPIC_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LookupList
                .Type = GetType(AppSubcode)
                .Caption = "Call Topic SubCod"
                .Description = "The code property sets call topic subcode for the cus activity record being created"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "MRM", False))
                .Parameters.Add(New CodeParameter("Type", "CALL_TOPIC", False))
                ' The subcode lookup also passes CALL_TOPIC_CODE, this record's own column, so the
                ' subcodes offered depend on the chosen call topic. Renaming that column breaks
                ' the dependency.
                .Parameters.Add(New CodeParameter("Code", "CALL_TOPIC_CODE", True))
            End With
            schDef.Add(code)


            '  Details
            list = New ListPropertyInfo()
            ' OwnedList link to the child details. MinOccurs and MaxOccurs are both 0 here, while
            ' the links that expect a single record set MaxOccurs to 1.
            With list
                .Name = "Details"
                .Type = GetType(API.MarketingInfo.IMarketingMailDetails)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = ""
                .Description = "This list property displays the details."
                .IsValueType = False
                ' For these child lists, Type and TargetCollectionInterface name the same
                ' collection interface.
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each pair propagates on add, so a detail added through this list receives the
                ' mailing's OrganizationId, OrganizationUnitId and KeyCode.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, ValuePropogationFlags.OnAdd))
                ' OneToMany here, while every link from MarketHistoryInfo onward is ManyToOne.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            '  Broadcasts
            list = New ListPropertyInfo()
            With list
                .Name = "Broadcasts"
                .Type = GetType(API.MarketingInfo.IMarketingMailBroadcasts)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = ""
                .Description = "This list property displays the broadcasts."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailBroadcasts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Broadcasts use the same three-part key propagation as Details.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            '  FaxComments
            list = New ListPropertyInfo()
            With list
                .Name = "FaxComments"
                .Type = GetType(API.MarketingInfo.IMarketingMailFaxComments)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = ""
                .Description = "This list property displays any comments about the fax."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailFaxComments)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Fax comments use the same three-part key propagation as Details.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("KeyCode", "KeyCode", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            'MarketHistoryInfo 
            list = New ListPropertyInfo()
            With list
                .Name = "MarketHistoryInfo"
                ' This links back to the same collection type: other mailings in the same
                ' organization and unit that share this record's MarketCode.
                .Type = GetType(API.MarketingInfo.IMarketingMailMasters)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "Market History Info"
                .Description = "This list property displays information about the market history."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                ' MarketCode is read-only on update, so the value this link matches on cannot
                ' change after the record is inserted.
                .Relationship.Add(New RelationshipPair("MarketCode", "MarketCode", True, ValuePropogationFlags.OnAdd))
                ' ManyToOne, even though the target is this same collection type and MaxOccurs is
                ' 0.
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' ListHistoryInfo 
            list = New ListPropertyInfo()
            With list
                .Name = "ListHistoryInfo"
                ' This links back to the same collection type: other mailings in the same
                ' organization and unit that share this record's ListCode.
                .Type = GetType(API.MarketingInfo.IMarketingMailMasters)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "List History Info"
                .Description = "This list property displays information about the list history."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMailMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                ' ListCode is required and read-only on update, so every saved record has a fixed
                ' value for this link to match on.
                .Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' SecurityUserInfo
            list = New ListPropertyInfo()
            With list
                .Name = "SecurityUserInfo"
                ' Type names the single user interface while TargetCollectionInterface names the
                ' users collection. This split appears on each link that sets MaxOccurs to 1.
                .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityUser)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "Security User Info"
                .Description = "This list property displays information about the security user."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' AssignedTo is matched against UserId alone, with no organization or unit pair.
                ' At most one user is expected.
                .Relationship.Add(New RelationshipPair("AssignedTo", "UserId", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            'ListInfo
            list = New ListPropertyInfo()
            With list
                .Name = "ListInfo"
                .Type = GetType(API.MarketingInfo.IMarketingListMaster)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "List Info"
                .Description = "This list property displays information about the list code."
                .IsValueType = False
                ' ListInfo names the single list master as Type and the list masters collection as
                ' target, the same pattern as SecurityUserInfo.
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingListMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                ' At most one list master, matched on organization, unit and ListCode.
                .Relationship.Add(New RelationshipPair("ListCode", "ListCode", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' MarketCodeInfo
            list = New ListPropertyInfo()
            With list
                .Name = "MarketCodeInfo"
                ' Unlike ListInfo, Type here is the collection interface IMarketingMarketMasters
                ' itself, and MaxOccurs is 0.
                .Type = GetType(API.MarketingInfo.IMarketingMarketMasters)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "MarketCodeInfo"
                .Description = "This list property displays information about the market code."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingMarketMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Only organization and unit are paired here, with no market code. The list spans
                ' every market master of the unit, not just the one named by MarketCode.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' AssignedToInfo
            list = New ListPropertyInfo()
            With list
                .Name = "AssignedToInfo"
                ' Type is the users collection interface, whereas SecurityUserInfo's Type is the
                ' single user interface.
                .Type = GetType(API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "Assigned To Info"
                .Description = "This list property displays information about the person assigned to the record."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.PersonaSecurityInfo.IPersonaSecurityUsers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Only organization and unit are paired here, so this list is not narrowed to
                ' AssignedTo. SecurityUserInfo is the link keyed on AssignedTo.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            'EmailMessageInfo
            list = New ListPropertyInfo()
            With list
                .Name = "EmailMessageInfo"
                .Type = GetType(API.MarketingInfo.IMarketingEmailMessage)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "Email Message Info"
                .Description = "This list property displays information about the email message."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MarketingInfo.IMarketingEmailMessages)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Every pair uses ValuePropogationFlags.None, so adding through this link copies
                ' no values. It only looks up the message named by EmailMessageCode.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("EmailMessageCode", "EmailMessageCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            'AttachmentFileInfo
            list = New ListPropertyInfo()
            With list
                .Name = "AttachmentFileInfo"
                ' AttachmentFileInfo and StandardLetter both point at standard letters, but
                ' through different fields: AttachmentFilePath against LetterTypeCode here, and
                ' StandardLetterId against LetterId below.
                .Type = GetType(API.ApplicationInfo.IApplicationStandardLetter)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "AttachmentFileInfo"
                .Description = "This list property displays information about the attached file."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationStandardLetters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' AttachmentFilePath is matched against LetterTypeCode alone, with no organization
                ' pair and no propagation.
                .Relationship.Add(New RelationshipPair("AttachmentFilePath", "LetterTypeCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' Standard Letter Info
            list = New ListPropertyInfo()
            With list
                .Name = "StandardLetter"
                .Type = GetType(API.ApplicationInfo.IApplicationStandardLetter)
                .PropertyType = PropertyTypeEnum.OwnedList
                .Caption = "Standard Letter"
                .Description = "This property lists a Standard Letter if it is defined"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationStandardLetters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Unlike AttachmentFileInfo, these pairs use OnAdd, and they include the
                ' organization and unit.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                ' StandardLetterId is matched to LetterId within the same organization and unit.
                ' At most one letter is expected.
                .Relationship.Add(New RelationshipPair("StandardLetterId", "LetterId", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToOne
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(list)

            ' CreateAppealActivity
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                ' Properties from here on have no ColumnName, so they are not mapped to a column
                ' of MKT_MAIL_MASTER. Their descriptions call them transient.
                .Name = "CreateAppealActivity"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Create Appeal Activity"
                .Description = "This transient property allows the setting of the Create Appeal Activity flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' With no column, this default is the only value the property has until a caller
                ' sets it.
                .DefaultValue = False
            End With
            schDef.Add(boolVal)

            ' EmailPriorityFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                ' The priority flags have no DefaultValue, unlike CreateAppealActivity, which
                ' defaults to False.
                .Name = "EmailPriorityFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Email Priority"
                .Description = "This transient property allows the setting of the email priority flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(boolVal)

            ' FaxPriorityFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "FaxPriorityFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fax Priority"
                .Description = "This transient property allows the setting of the fax priority flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(boolVal)

            ' MergePriorityFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "MergePriorityFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                ' The Caption reads File Priority, although the property is named
                ' MergePriorityFlag.
                .Caption = "File Priority"
                .Description = "This transient property allows the setting of the merge priority flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(boolVal)

            ' LabelPriorityFlag
            boolVal = New BooleanValuePropertyInfo()
            With boolVal
                .Name = "LabelPriorityFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Label Priority"
                .Description = "This transient property allows the setting of the label priority flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(boolVal)

            'MarketingCampaign
            val = New StringValuePropertyInfo()
            With val
                ' Like the owned child lists, its Caption is empty, and it has no ColumnName, so
                ' it is not mapped to the table.
                .Name = "MarketingCampaign"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = ""
                .Description = "This transient property displays marketing campaign associated with the list."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            schDef.Add(val)

            ' Registers the finished schema on the collection after all properties have been
            ' added.
            Me.Schemas.Add(schDef)

        End Sub

#End Region

#Region "==   PropertyDescriptors   =="

        ''' <summary>
        ''' Shared, so the filter criteria list can get descriptors without an instance of the
        ''' collection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Filled from either the item type's own static method or TypeDescriptor, never both.
            ' The two branches below pick exactly one source.
            Dim propDescColl As PropertyDescriptorCollection
            ' Resolved through the same interface mapping that InitializeClass uses for _ItemType.
            ' If that mapping yields Nothing, the GetMethod call below throws
            ' NullReferenceException.
            Dim objType As Type
            ' mi stays Nothing when the concrete item type has no public static method named
            ' PropertyDescriptors, and that selects the TypeDescriptor fallback.
            Dim mi As System.Reflection.MethodInfo

            ' Return a collection of Custom property descriptors so we can populate the Filter Criteria dropdown with friendly names.        
            objType = [Global].App.GetAPITypeForInterface(GetType(API.MarketingInfo.IMarketingMailMaster))
            ' Looks for a public static PropertyDescriptors method on the concrete item type,
            ' including inherited ones through FlattenHierarchy. If more than one overload has
            ' that name, GetMethod throws AmbiguousMatchException. The method found must take no
            ' parameters, since Invoke passes none.
            mi = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' Without such a method the standard TypeDescriptor properties of the item type are
            ' used. With it, the result must be a PropertyDescriptorCollection, or CType throws
            ' InvalidCastException.
            If mi Is Nothing Then
                ' Set the Property Descriptors for the Filter drop down to the default one
                propDescColl = TypeDescriptor.GetProperties(objType)
            Else
                ' Set the Property Descrpitors for the Filter drop down to the ones specified in the BO class here.
                propDescColl = CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
            ' Return property descriptors collection
            Return propDescColl

        End Function

#End Region


    End Class

End Namespace
