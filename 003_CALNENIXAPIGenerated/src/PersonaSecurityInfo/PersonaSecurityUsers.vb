' Defines a serializable, data-bindable collection of persona security users along with the
' metadata that describes each user record. InitializeClass names the collection and finds the
' concrete list and item types from their interfaces. InitializeSchema then uses the list
' interface set there to register one schema. That schema maps most properties to columns of
' PSM_USER and describes related collections and column-less values. Fill(UserId) prepares the
' shared Filter with a single UserId criterion before handing over to the parameterless Fill. The
' typed members wrap the base collection so callers work with IPersonaSecurityUser instead of
' IBusinessObject.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces


Namespace PersonaSecurityInfo
    ''' <summary>
    ''' A collection of Persona Security User objects
    ''' </summary>
    <Serializable> _
    <System.ComponentModel.Description("A collection of Persona Security User objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class PersonaSecurityUsers
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers


        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor and sets nothing
        ''' type-specific. Naming, type lookup and schema setup live in the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            ' No arguments reach the base here, so any name the collection ends up with comes from
            ' the base or from the default applied in InitializeClass.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization-unit identifiers through unchanged; this class
        ''' never reads them itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Both identifiers go to the base in the same order they were received, OrgId first
            ' and OrgUnitId second.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection belongs to another business object: the name and the owning
        ''' object go to the base. A non-empty name given here survives InitializeClass, because the
        ''' default name is applied only when Name is empty.
        ''' </summary>
        Public Sub New(Name As String,
                  ByVal ParentObject As CALNENIX.API.Core.IBusinessObject
                 )
            ' ParentObject is handed to the base as is; this class keeps no reference to it of its
            ' own.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that pairs with the Serializable attribute; the base
        ''' restores state from the SerializationInfo, and this class declares no fields of its own
        ''' that would need restoring.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' The streaming context is forwarded untouched along with the payload.
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Fixes the collection's identity and the types it holds. The default name is applied only
        ''' when Name has length zero, so a collection created with the name "Users" keeps "Users",
        ''' while an empty name becomes "PersonaSecurityUsers".
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "PersonaSecurityUsers"
            ' Tags the collection with the PersonaSecurityInfo value of NamespaceEnum.
            CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            ' The list interface is stored first because the next line resolves the concrete list
            ' type from it. InitializeSchema also reads _ListInterface.FullName, so it relies on
            ' this assignment already being made.
            _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
            ' The concrete type is whatever GetAPITypeForInterface returns for the interface; no
            ' implementing class is named in this file.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the one the typed Item, AddNew and CreateNew members convert
            ' to. _ItemType is resolved from it in the same way as the list type.
            _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer over the base items. Any index outside 0 to Count-1 yields Nothing instead
        ''' of an exception. For example, with three items, indexes 0, 1 and 2 return users, while
        ''' -1 and 3 return Nothing, so callers must test the result.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.Item
            Get
                ' Both bounds are checked with And, so each comparison is evaluated every time;
                ' the range is the half-open interval from 0 up to Items.Count.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base stores IBusinessObject values; CType converts to the user interface
                    ' and raises InvalidCastException if a stored item does not implement it.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
                Else
                    ' Out-of-range reads come back as Nothing rather than raising an exception.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the users whose UserId matches the argument. It is Overridable so a derived layer
        ''' can replace how this lookup is made.
        ''' </summary>
        Public Overridable Overloads Sub Fill(UserId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.Fill
            ' Resetting first discards any criteria already on the shared Filter, so only the
            ' single UserId criterion added next is in force for this load.
            Filter.Reset()
            ' The key "UserId" is the property Name declared in InitializeSchema, not its column
            ' USER_ID; renaming that property means changing this string as well.
            Filter.Add("UserId", UserId)
            ' The parameterless Fill runs after the Filter is prepared, so the Reset, Add and Fill
            ' order matters: calling Fill before Add would load with an empty filter.
            Fill()
        End Sub

        ''' <summary>
        ''' Appends through the base Add and reports Count - 1 as the new position. For example,
        ''' adding to a list of 3 returns 3. That number is the item's index only if the base Add
        ''' places items at the end.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser) As Integer Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.Add
            ' The typed item is passed to the base as is; no checks are made here for duplicates
            ' or Nothing.
            MyBase.Add(Item)
            ' Count is read after the Add, which is why one is subtracted.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the inherited AddNew by name, so callers that hold this class or
        ''' IPersonaSecurityUsers get the typed version.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.AddNew
            ' Casting Me to BindingList(Of IBusinessObject) makes the call bind to BindingList's
            ' own AddNew, which creates the item and adds it to the list. Calling AddNew on Me
            ' here would resolve to this method and recurse without end. The result is then
            ' converted to the user interface.
            Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it as new; unlike AddNew, nothing in this
        ''' method inserts it into the list.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.CreateNew
            Dim item As IBusinessObject = BaseCreateNew()
            ' The flag is set before returning, so every item handed out by CreateNew carries
            ' IsNewObjectFlag = True.
            item.IsNewObjectFlag = True
            ' The IBusinessObject is converted implicitly to IPersonaSecurityUser on return; an
            ' item that did not implement that interface would fail here with
            ' InvalidCastException.
            Return item
        End Function

        ''' <summary>
        ''' Typed overload that takes IPersonaSecurityUser and passes the item straight to the base
        ''' Remove; no checks are added here.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.Remove
            Call MyBase.Remove(Item)
        End Sub

        Public Overridable Sub ClearValidationIssues() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers.ClearValidationIssues
            Throw New NotImplementedException(" ClearValidationIssues is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub


        ''' <summary>
        ''' Builds the metadata for the item type: one Schema named after the list interface,
        ''' holding a property-info object for each item property in the order they are added.
        ''' Entries with a ColumnName map to PSM_USER columns, ListPropertyInfo entries describe
        ''' related collections, and the trailing group has no ColumnName. The schema is registered
        ''' only once every entry is in place.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' The schema is built locally and becomes visible to the collection only when it is
            ' added to Schemas at the end of this method.
            Dim schema As ISchema = New CALNENIX.API.Core.Schema()

            With schema
                ' Named after the list interface's full name; this is why InitializeClass must
                ' already have set _ListInterface.
                .Name = _ListInterface.FullName

                ' Caption for a single record, used where one user is shown rather than the whole
                ' list.
                .ItemCaption = "Persona Security User"

                ' TableName, together with the Table object type on the next line, is the target
                ' for every entry below that sets a ColumnName.
                .TableName = "PSM_USER"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
                ' Each entry is configured in its own With block and appended with .Add; the
                ' schema sees only the order of the Add calls, not the variable names. pinfo is
                ' reused for the first two entries.
                Dim pinfo As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo
                    ' UserId is the only entry with KeyPosition set, so it is the sole key part.
                    ' It is required and limited to 20 characters. It is upper-cased and marked
                    ' read-only on update, so a value set when the record is created is meant to
                    ' stay fixed afterwards.
                    .Name = "UserId"
                    .ColumnName = "USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "User ID"
                    .Description = "This value property displays the user ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 1
                    .MaxLength = 20
                    ' Under the upper-case rule, a user id typed as jsmith is expected in the form
                    ' JSMITH.
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    ' TypeRef USER_ID is shared by UserId, BroadcastUserId, AddedBy, ChangedBy and
                    ' ManagedByUserId.
                    .TypeRef = "USER_ID"
                End With
                ' Added first, so UserId is the first entry in the schema.
                .Add(pinfo)

                pinfo = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo
                    ' UserName is optional (IsRequired is not set) and allows up to 80 characters.
                    ' It shares TypeRef FULL_NAME with FaxName.
                    .Name = "UserName"
                    .ColumnName = "USER_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "User Name"
                    .Description = "This value property displays the user's name."
                    .IsValueType = True
                    .MaxLength = 80
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "FULL_NAME"
                End With
                .Add(pinfo)

                Dim pinfo12 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo12 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo12
                    ' Description allows up to 255 characters. It is one of five entries flagged
                    ' for advanced search; the others are SuperUserFlag, EmailAddress, NetworkId
                    ' and AutoCreateBatchFlag.
                    .Name = "Description"
                    .ColumnName = "DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Description"
                    .Description = "This value property displays the description."
                    .IsValueType = True
                    .MaxLength = 255
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "LONG_DESCRIPTION"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(pinfo12)

                Dim pinfo2 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo2 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo2
                    ' Stored flags use BooleanValuePropertyInfo with TypeRef YES_NO. ActiveFlag,
                    ' AllowEmailAlertFlag and ContactTrackingStaffFlag default to True; the other
                    ' stored flags default to False.
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Is User Active?"
                    .Description = "This value property displays whether the user is active."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo2)
                Dim pinfo24 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo24 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo24
                    ' NetworkAccountFlag defaults to False and is not flagged for advanced search.
                    .Name = "NetworkAccountFlag"
                    .ColumnName = "NETWORK_ACCOUNT_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Is Network Account?"
                    .Description = "This value property determines whether this is a network account."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo24)
                Dim pinfo5 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo5 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo5
                    ' SuperUserFlag defaults to False and is searchable in advanced search.
                    .Name = "SuperUserFlag"
                    .ColumnName = "SUPER_USER_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Is Super User?"
                    .Description = "This value property determines whether this is a super user."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(pinfo5)

                Dim pinfo3 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo3 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo3
                    ' BroadcastUserId follows the same rules as UserId: 20 characters, upper case
                    ' and TypeRef USER_ID. However, it is neither required nor a key.
                    .Name = "BroadcastUserId"
                    .ColumnName = "BROADCAST_USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Broadcast User Id"
                    .Description = "This value property displays the broadcast user ID."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pinfo3)
                Dim pinfo6 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo6 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo6
                    .Name = "ReplyToEmailAddress"
                    .ColumnName = "REPLY_TO_EMAIL_ADDRESS"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Reply To Email"
                    .Description = "This value property displays the email address that will be used for the reply."
                    .IsValueType = True
                    .MaxLength = 100
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                .Add(pinfo6)
                Dim pinfo18 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo18 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo18
                    ' FaxEmailAddress has the same 100-character limit as the reply address but no
                    ' validation pattern, and its TypeRef is plain varchar.
                    .Name = "FaxEmailAddress"
                    .ColumnName = "FAX_EMAIL_ADDRESS"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "FAX"
                    .Description = "This value property displays the fax number associated to the owner of the specified email address."
                    .IsValueType = True
                    .MaxLength = 100
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                .Add(pinfo18)
                Dim pinfo19 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo19 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo19
                    ' FaxName mirrors UserName: 80 characters and TypeRef FULL_NAME.
                    .Name = "FaxName"
                    .ColumnName = "FAX_NAME"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Name on FAX"
                    .Description = "This value property displays the name of the person you will be faxing."
                    .IsValueType = True
                    .MaxLength = 80
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "FULL_NAME"
                End With
                .Add(pinfo19)
                Dim pinfo11 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo11 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo11
                    ' The property names differ from their columns here (AddedBy is ADDOPER,
                    ' AddedOn is ADDDATE), so anything that builds SQL must use ColumnName.
                    ' AddedBy is required, limited to 20 characters and upper-cased.
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pinfo11)
                Dim pinfo15 As CALNENIX.API.Core.DateValuePropertyInfo
                pinfo15 = New CALNENIX.API.Core.DateValuePropertyInfo()
                With pinfo15
                    ' AddedOn is a required DateTime, whereas the matching ChangedOn below is
                    ' optional.
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pinfo15)

                Dim pinfo8 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo8 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo8
                    ' ChangedBy maps to MODOPER and follows the AddedBy rules, except that it is
                    ' not required.
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pinfo8)
                Dim pinfo9 As CALNENIX.API.Core.DateValuePropertyInfo
                pinfo9 = New CALNENIX.API.Core.DateValuePropertyInfo()
                With pinfo9
                    ' ChangedOn maps to MODDATE and, like ChangedBy, may be left empty.
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pinfo9)

                Dim pinfo10 As CALNENIX.API.Core.LongValuePropertyInfo
                pinfo10 = New CALNENIX.API.Core.LongValuePropertyInfo()
                With pinfo10
                    ' ConcurrencyId is a required Int64 limited to plus or minus 999,999,999,999
                    ' (twelve nines), well within the Int64 range. For example, 1,000,000,000,000
                    ' falls outside the allowed range.
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(pinfo10)

                Dim pinfo14 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo14 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo14
                    ' BroadcastPassword is a varchar entry of up to 512 characters. It is not
                    ' required and has no capitalization rule.
                    .Name = "BroadcastPassword"
                    .ColumnName = "BROADCAST_PASSWORD"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "BroadcastPassword"
                    .Description = "This value property displays the broadcast password."
                    .IsValueType = True
                    .MaxLength = 512
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                .Add(pinfo14)
                Dim pinfo22 As CALNENIX.API.Core.DateValuePropertyInfo
                pinfo22 = New CALNENIX.API.Core.DateValuePropertyInfo()
                With pinfo22
                    ' LastPasswordChangeDate is an optional DateTime with no default value.
                    .Name = "LastPasswordChangeDate"
                    .ColumnName = "LAST_PASSWORD_CHANGE_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Last Password Changed Date"
                    .Description = "This value property displays the date the password was last changed."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pinfo22)
                Dim pinfo32 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo32 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo32
                    ' The property name IsPasswordChangeRequired differs from its column
                    ' PASSWORD_CHANGE_REQ_FLAG. It defaults to False.
                    .Name = "IsPasswordChangeRequired"
                    .ColumnName = "PASSWORD_CHANGE_REQ_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Require Password Change?"
                    .Description = "This value property displays whether or not a password change is required after modifying the personas permissions."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo32)
                Dim pinfo7 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo7 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo7
                    ' EmailAddress uses the same start-anchored pattern as ReplyToEmailAddress. No
                    ' MaxLength is set on this entry, and it is searchable in advanced search.
                    .Name = "EmailAddress"
                    .ColumnName = "EMAIL_ADDRESS"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Email"
                    .Description = "This value property displays the user's email address."
                    .IsValueType = True
                    .ValidationExpression = "^.+@[\w-]+\.\w+"
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "EMAIL_ADDRESS"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(pinfo7)
                Dim pinfo25 As CALNENIX.API.Core.DateValuePropertyInfo
                pinfo25 = New CALNENIX.API.Core.DateValuePropertyInfo()
                With pinfo25
                    ' AccountExpirationDate is an optional DateTime with no default, so a record
                    ' can have no expiration date at all.
                    .Name = "AccountExpirationDate"
                    .ColumnName = "ACCOUNT_EXPIRATION_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Account Expiration Date"
                    .Description = "Allows to set a date when account will automatically expire"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pinfo25)
                Dim pinfo17 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo17 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo17
                    ' IsUserLocked maps to LOCKED_FLAG and defaults to False. The lock timestamp
                    ' is held separately in LockedoutTime.
                    .Name = "IsUserLocked"
                    .ColumnName = "LOCKED_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Is User Locked?"
                    .Description = "This property will show that whether the user is locked or not."
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo17)
                Dim pinfo20 As CALNENIX.API.Core.DateValuePropertyInfo
                pinfo20 = New CALNENIX.API.Core.DateValuePropertyInfo()
                With pinfo20
                    ' LockedoutTime is an optional DateTime with no default value.
                    .Name = "LockedoutTime"
                    .ColumnName = "LOCKEDOUT_TIME"
                    .Type = GetType(System.DateTime)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Lockedout Time"
                    .Description = "This property will show the last date time stamp when user was locked."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "datetime"
                End With
                .Add(pinfo20)
                Dim pinfo31 As CALNENIX.API.Core.IntegerValuePropertyInfo
                pinfo31 = New CALNENIX.API.Core.IntegerValuePropertyInfo()
                With pinfo31
                    ' SubCustomerId is an Int32 with TypeRef SUB_SEQUENCE. Unlike ConcurrencyId,
                    ' it has no minimum or maximum value set.
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(System.Int32)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Sub Customer ID"
                    .Description = "This property displays the sub customer ID"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(pinfo31)
                Dim pinfo34 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo34 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo34
                    ' MasterCustomerId is upper-cased and padded from the left with the character
                    ' 0, with an empty padding prefix.
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Master Customer Id"
                    .Description = ""
                    .IsValueType = True
                    ' The length is read from the runtime parameters when this schema is built, so
                    ' the limit in force is the CustomerIDLength value at that moment.
                    .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .PaddingDirection = StringPaddingDirectionEnum.FromLeft
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "CUSTOMER_ID"
                End With
                .Add(pinfo34)

                Dim pinfo16 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo16 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo16
                    ' PrimarySearchGroup is stored as varchar of up to 12 characters. Its display
                    ' name is the column-less PrimarySearchGroupName further down.
                    .Name = "PrimarySearchGroup"
                    .ColumnName = "PRIMARY_SEARCH_GROUP"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Primary Search Group"
                    .Description = "This value property disaplsy the primary search group."
                    .IsValueType = True
                    .MaxLength = 12
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "varchar"
                End With
                .Add(pinfo16)
                Dim pinfo23 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo23 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo23
                    ' NetworkId is required, allows up to 256 characters and is searchable in
                    ' advanced search.
                    .Name = "NetworkId"
                    .ColumnName = "NETWORK_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Network ID"
                    .Description = "Network Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 256
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "varchar"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(pinfo23)
                Dim pinfo26 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo26 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo26
                    ' AllowEmailAlertFlag defaults to True, so new users start with email alerts
                    ' enabled unless a value is set.
                    .Name = "AllowEmailAlertFlag"
                    .ColumnName = "ALLOW_EMAIL_ALERT_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Allow Email Alert?"
                    .Description = "Flag identifies whether the user had the alerts by email enbaled or not."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo26)
                Dim pinfo28 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo28 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo28
                    ' ManagedByUserId is upper-cased and typed USER_ID but sets no MaxLength. The
                    ' reverse view, the users reporting to this one, is ManagerForUsersList below.
                    .Name = "ManagedByUserId"
                    .ColumnName = "MANAGED_BY_USER_ID"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Managed By"
                    .Description = "ManagedByUserId identifies the user who the current user reports to."
                    .IsValueType = True
                    .Capitalization = CapitalizationRuleEnum.UpperCase
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "USER_ID"
                End With
                .Add(pinfo28)
                Dim pinfo27 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo27 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo27
                    ' ContactTrackingStaffFlag defaults to True.
                    .Name = "ContactTrackingStaffFlag"
                    .ColumnName = "CONTACT_TRACKING_STAFF_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Contact Tracking Staff"
                    .Description = "This value property indicates whether a staff member is a contact tracking staff member."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                End With
                .Add(pinfo27)
                Dim pinfo36 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo36 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo36
                    ' AutoCreateBatchFlag defaults to False, has an empty description and is
                    ' flagged for advanced search.
                    .Name = "AutoCreateBatchFlag"
                    .ColumnName = "AUTO_CREATE_BATCH_FLAG"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Auto Create Batch "
                    .Description = ""
                    .IsValueType = True
                    .DefaultValue = False
                    .AccessModifier = AccessModifiers.Public
                    .TypeRef = "YES_NO"
                    .IsAvailableforAdvancedSearch = True
                End With
                .Add(pinfo36)
                Dim pinfo33 As CALNENIX.API.Core.CodePropertyInfo
                pinfo33 = New CALNENIX.API.Core.CodePropertyInfo()
                With pinfo33
                    ' LanguageCode is a PseudoEnum backed by the AppLanguage type and stored in
                    ' LANGUAGE_CODE. It is required and defaults to the string "EN-US".
                    .Name = "LanguageCode"
                    .ColumnName = "LANGUAGE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.PseudoEnum
                    .Type = GetType(CALNENIX.API.Core.AppLanguage)
                    .Caption = "Language"
                    .Description = "Language"
                    .IsRequired = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = "EN-US"
                End With
                .Add(pinfo33)

                Dim pinfo40 As CALNENIX.API.Core.ListPropertyInfo
                pinfo40 = New ListPropertyInfo()
                With pinfo40
                    ' MemberGroups is a ParentChild list. Its single RelationshipPair links this
                    ' user's UserId to UserId on the target collection with
                    ' ValuePropogationFlags.Everything. The same pairing is repeated on
                    ' MemberPersonas, MemberOrganizations, LoginHistories and the two view-only
                    ' lists.
                    .Name = "MemberGroups"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Groups"
                    .Description = "This list property displays the different member groups."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo40)

                Dim pinfo41 As CALNENIX.API.Core.ListPropertyInfo
                pinfo41 = New ListPropertyInfo()
                With pinfo41
                    ' MemberAccesspoints is an Association list that declares no RelationshipPair,
                    ' unlike the group, persona and organization lists.
                    .Name = "MemberAccesspoints"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Access-points"
                    .Description = "This list property displays the different member access-points."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo41)

                Dim pinfo35 As CALNENIX.API.Core.ListPropertyInfo
                pinfo35 = New ListPropertyInfo()
                With pinfo35
                    ' MemberApplicationPermissions is also an Association list with no
                    ' RelationshipPair.
                    .Name = "MemberApplicationPermissions"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Application Permissions"
                    .Description = "This list property displays the different member application permissions."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo35)

                Dim pinfo39 As CALNENIX.API.Core.ListPropertyInfo
                pinfo39 = New ListPropertyInfo()
                With pinfo39
                    ' MemberPersonas is ParentChild, with the same UserId to UserId pairing as
                    ' MemberGroups.
                    .Name = "MemberPersonas"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Personas"
                    .Description = "This list property displays the different member personas."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo39)
                Dim pinfo38 As CALNENIX.API.Core.ListPropertyInfo
                pinfo38 = New ListPropertyInfo()
                With pinfo38
                    ' MemberOrganizations is ParentChild, with the same UserId pairing as
                    ' MemberGroups.
                    .Name = "MemberOrganizations"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Organizations"
                    .Description = "This list property displays the different member organizations."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo38)
                Dim pinfo37 As CALNENIX.API.Core.ListPropertyInfo
                pinfo37 = New ListPropertyInfo()
                With pinfo37
                    ' MemberGroupViewOnly keeps the UserId pairing but is declared as an
                    ' Association instead of ParentChild.
                    .Name = "MemberGroupViewOnly"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Group View "
                    .Description = "This list property displays the different member groups with View Only privileges."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo37)
                Dim pinfo42 As CALNENIX.API.Core.ListPropertyInfo
                pinfo42 = New ListPropertyInfo()
                With pinfo42
                    ' MemberPersonaViewOnly mirrors MemberGroupViewOnly: an Association list with
                    ' the UserId pairing.
                    .Name = "MemberPersonaViewOnly"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Member Persona View"
                    .Description = "This list property displays the different member personas with View Only privileges."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.Association
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo42)
                Dim pinfo30 As CALNENIX.API.Core.ListPropertyInfo
                pinfo30 = New ListPropertyInfo()
                With pinfo30
                    ' LoginHistories is ParentChild, keyed by UserId in the same way as
                    ' MemberGroups.
                    .Name = "LoginHistories"
                    .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistories)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Login Histories"
                    .Description = "This property will return all login history records of the user."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistories)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, CALNENIX.Enumerations.ValuePropogationFlags.Everything))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo30)

                Dim pinfo13 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo13 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo13
                    ' From CurrentPassword through AvailableFarBatches, no entry assigns a
                    ' ColumnName, unlike the PSM_USER entries above, even though PropertyType is
                    ' still DatabaseValue.
                    .Name = "CurrentPassword"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Current Password"
                    .Description = "This transient property displays the current password for the user."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo13)

                Dim pinfo21 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo21 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo21
                    ' NewPasswordConfirmed and NewPassword are column-less strings with no length
                    ' limit or validation pattern.
                    .Name = "NewPasswordConfirmed"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "New Password Confirmed"
                    .Description = "This transient property displays the confirmation for the new password."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo21)
                Dim pinfo29 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo29 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo29
                    .Name = "NewPassword"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "New Password"
                    .Description = "This transient property displays the new password."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo29)
                Dim pinfo4 As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo4 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo4
                    ' The designer, publishing and debug-tool booleans default to False.
                    .Name = "CanUseApplicationDesigner"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Can use ApplicationDesigner?"
                    .Description = "This transient property displays whether the user is allowed to use the application designer."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = False
                End With
                .Add(pinfo4)
                Dim pinfo30a As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo30a = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo30a
                    .Name = "CanUseDatabaseDesigner"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Can use DatabaseDesigner?"
                    .Description = "This transient property displays whether the user can use the database designer."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = False
                End With
                .Add(pinfo30a)
                Dim pinfo4a As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo4a = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo4a
                    .Name = "CanPublishScreens"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Can Publish Screens?"
                    .Description = "This transient property displays whether the user is allowed to publish newly created or modified screens."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = False
                End With
                .Add(pinfo4a)

                Dim pinfo51 As CALNENIX.API.Core.ObjectValuePropertyInfo
                pinfo51 = New CALNENIX.API.Core.ObjectValuePropertyInfo()
                With pinfo51
                    ' PeeBytes is a column-less Byte() held through ObjectValuePropertyInfo.
                    .Name = "PeeBytes"
                    .Type = GetType(System.Byte())
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "PeeBytes"
                    .Description = "This transient property displays whether this is for internal use."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo51)
                Dim pinfo30b As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo30b = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo30b
                    ' IsAdministrator sets no DefaultValue, unlike the neighbouring column-less
                    ' booleans.
                    .Name = "IsAdministrator"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Is Administrator?"
                    .Description = "IsAdministrator shows that this user is an Administrator."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo30b)
                Dim pinfo4b As CALNENIX.API.Core.BooleanValuePropertyInfo
                pinfo4b = New CALNENIX.API.Core.BooleanValuePropertyInfo()
                With pinfo4b
                    .Name = "CanUseDebugTools"
                    .Type = GetType(System.Boolean)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Can use Debug Tools?"
                    .Description = "This transient property displays whether the user can use debug tools."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                    .DefaultValue = False
                End With
                .Add(pinfo4b)
                Dim pinfo43 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo43 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo43
                    ' LabelName has an empty caption and an empty description.
                    .Name = "LabelName"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = ""
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo43)
                Dim pinfo44 As CALNENIX.API.Core.StringValuePropertyInfo
                pinfo44 = New CALNENIX.API.Core.StringValuePropertyInfo()
                With pinfo44
                    .Name = "PrimarySearchGroupName"
                    .Type = GetType(System.String)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Primary Search Group Name"
                    .Description = "This transient property displays name of the primary search group."
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo44)
                Dim pinfo45 As CALNENIX.API.Core.ObjectValuePropertyInfo
                pinfo45 = New CALNENIX.API.Core.ObjectValuePropertyInfo()
                With pinfo45
                    ' ManagerForUsersList holds an untyped ArrayList, so its items are not
                    ' constrained by this schema.
                    .Name = "ManagerForUsersList"
                    .Type = GetType(System.Collections.ArrayList)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Manager For Users List"
                    .Description = "Returns a List of users who report to the current user"
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo45)

                Dim pinfo46 As CALNENIX.API.Core.ObjectValuePropertyInfo
                pinfo46 = New CALNENIX.API.Core.ObjectValuePropertyInfo()
                With pinfo46
                    ' OpenFarBatches and AvailableFarBatches are both typed as the IARBatches
                    ' collection interface from AccountingInfo.
                    .Name = "OpenFarBatches"
                    .Type = GetType(CALNENIX.API.AccountingInfo.IARBatches)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Open Batches"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo46)

                Dim pinfo19a As CALNENIX.API.Core.ObjectValuePropertyInfo
                pinfo19a = New CALNENIX.API.Core.ObjectValuePropertyInfo()
                With pinfo19a
                    .Name = "AvailableFarBatches"
                    .Type = GetType(CALNENIX.API.AccountingInfo.IARBatches)
                    .PropertyType = PropertyTypeEnum.DatabaseValue
                    .Caption = "Available Batches"
                    .Description = ""
                    .IsValueType = True
                    .AccessModifier = AccessModifiers.Public
                End With
                .Add(pinfo19a)

            End With


            ' Registering the schema last means it is only ever added in its complete form, with
            ' every entry above already appended.
            Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Shared, so property descriptors can be obtained without a collection instance. The item
        ''' type is resolved through the same interface lookup that InitializeClass uses, so both
        ''' agree on the concrete class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ApitType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser))
            Dim Method As System.Reflection.MethodInfo
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found. If several public shared overloads with that name exist,
            ' GetMethod raises AmbiguousMatchException.
            Method = ApitType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type offers no such method, the standard TypeDescriptor descriptors
            ' for that type are returned instead.
            If Method Is Nothing Then
                'Run default:
                Return System.ComponentModel.TypeDescriptor.GetProperties(ApitType)
            Else
                ' The method is invoked with no target and no arguments, so it must be
                ' parameterless; its result is converted with CType and raises
                ' InvalidCastException if it is not a PropertyDescriptorCollection.
                Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function


    End Class

End Namespace
