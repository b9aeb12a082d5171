' Models one persona-security user as a business object, with most of its data kept in the
' inherited field store. Most properties read and write that store through the inherited Getter
' and Setter, keyed by NameOf of the property. A handful of password inputs, permission flags and
' lists live instead in Friend fields on the instance, which only code in the same assembly can
' assign. The operation methods (group and persona assignment, password handling, synchronisation,
' batch handling) are all Overridable, and each throws NotImplementedException here unless a
' subclass overrides it. PropertyDescriptors returns the bindable properties in a fixed order, and
' ContainerType links each instance to the PersonaSecurityUsers collection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.AccountingInfo

Namespace PersonaSecurityInfo

    ''' <summary>
    ''' Serializable allows runtime serialization of instances, and the Description attribute gives
    ''' the class a display text that System.ComponentModel consumers can read.
    ''' </summary>
    <Serializable()> <Description("Persona Security User")> _
        Public Class PersonaSecurityUser
        Inherits CALNENIX.API.Core.BusinessObject
        Implements IPersonaSecurityUser

#Region "Constructor"
        ''' <summary>
        ''' Every constructor only forwards to the matching BusinessObject constructor, so any
        ''' schema, row or container setup happens in the base class, not here.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Use this overload when the user belongs to an existing collection, so the base object
        ''' knows its container from the start.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Passes both the owning collection and a DataRow, so the base object can bind to a row
        ''' that has already been loaded.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, without a container or row.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This signature is the one .NET runtime serialization calls to rebuild an ISerializable
        ''' object, so removing it would break deserialization of saved instances.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Methods"
        ''' <summary>
        ''' Reports the collection type that holds users, so base-class code that needs the
        ''' container type for this object gets PersonaSecurityUsers.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(PersonaSecurityUsers)
            End Get
        End Property

        ''' <summary>
        ''' Each operation from here down is Overridable and has only a Throw as its body, so a call
        ''' on a plain PersonaSecurityUser always raises NotImplementedException, and a subclass
        ''' must supply the behaviour.
        ''' </summary>
        Public Overridable Sub AssignGroup(GroupId As String)
            Throw New NotImplementedException(" AssignGroup is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub AssignGroupAll()
            Throw New NotImplementedException(" AssignGroupAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub UnAssignGroup(GroupId As String)
            Throw New NotImplementedException(" UnAssignGroup is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub UnAssignGroupAll()
            Throw New NotImplementedException(" UnAssignGroupAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Declared to return a Boolean result, but as written it never returns; it always throws
        ''' before any value is produced.
        ''' </summary>
        Public Overridable Function ChangePassword() As Boolean
            Throw New NotImplementedException(" ChangePassword is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' The persona methods take a persona code string, while the group methods above take a
        ''' group id; the All variants take no argument.
        ''' </summary>
        Public Overridable Sub AssignPersona(PersonaCode As String)
            Throw New NotImplementedException(" AssignPersona is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub UnAssignPersona(PersonaCode As String)
            Throw New NotImplementedException(" UnAssignPersona is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub AssignPersonaAll()
            Throw New NotImplementedException(" AssignPersonaAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub UnAssignPersonaAll()
            Throw New NotImplementedException(" UnAssignPersonaAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' This overload and the parameterless one below both carry Implements clauses for
        ''' IPersonaSecurityUser.CreateDefaultPassword, so calls made through the interface reach
        ''' these stubs and throw unless a subclass overrides them.
        ''' </summary>
        Overridable Sub CreateDefaultPassword(NewPassword As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser.CreateDefaultPassword
            Throw New NotImplementedException(" CreateDefaultPassword is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' The two ResetPassword overloads differ only by the NewPassword argument, and both throw
        ''' here.
        ''' </summary>
        Overridable Sub ResetPassword(NewPassword As String)
            Throw New NotImplementedException(" ResetPassword is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Takes the organisation, unit and persona codes together; the organisation-only variant
        ''' below drops the persona code.
        ''' </summary>
        Overridable Sub SetAsDefaultPersona(OrgId As String, OrgUnitId As String, PersonaCode As String)
            Throw New NotImplementedException(" SetAsDefaultPersona is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Sub SetAsDefaultOrganization(OrgId As String, OrgUnitId As String)
            Throw New NotImplementedException(" SetAsDefaultOrganization is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Sub SynchronizeWithBOEnvironment()
            Throw New NotImplementedException(" SynchronizeWithBOEnvironment is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Sub ResetPassword()
            Throw New NotImplementedException(" ResetPassword is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Sub CreateDefaultPassword() Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser.CreateDefaultPassword
            Throw New NotImplementedException(" CreateDefaultPassword is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Sub RefreshUser()
            Throw New NotImplementedException(" RefreshUser is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Function GetMemberGroupAssignment() As DataTable
            Throw New NotImplementedException(" GetMemberGroupAssignment is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' The save methods receive whole DataTables plus the user id as separate arguments rather
        ''' than reading from this object, yet here they all throw before touching either.
        ''' </summary>
        Overridable Function SaveAssignedOrganizations(AssignedOrgs As DataTable, UserId As String, DefaultOrg As String, DefaultOrgUnit As String) As Boolean
            Throw New NotImplementedException(" SaveAssignedOrganizations is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Overridable Function SaveAssignedPersonas(AssignedPersonas As DataTable, UserId As String) As Boolean
            Throw New NotImplementedException(" SaveAssignedPersonas is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Overridable Function SaveAssignedSecurityGroups(AssignedGroups As DataTable, UserId As String) As Boolean
            Throw New NotImplementedException(" SaveAssignedSecurityGroups is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Overridable Sub SynchronizeWithPIDBEnvironment()
            Throw New NotImplementedException(" SynchronizeWithPIDBEnvironment is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Overridable Function GetMemberGroupAssignmentOrgID(OrgID As String) As DataTable
            Throw New NotImplementedException(" GetMemberGroupAssignmentOrgID is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Batches arrive as a single string, not as a collection; the stub gives no format because
        ''' it throws at once.
        ''' </summary>
        Public Overridable Function CloseEditingBatches(Batches As String) As Boolean
            Throw New NotImplementedException(" CloseEditingBatches is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function PostAvailableBatches(Batches As String) As Boolean
            Throw New NotImplementedException(" PostAvailableBatches is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Returns no result as written; every call ends in NotImplementedException.
        ''' </summary>
        Overridable Function IsNetworkIDValid() As Boolean
            Throw New NotImplementedException(" IsNetworkIDValid is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        ''' <summary>
        ''' Builds the list of bindable properties for the type registered against
        ''' IPersonaSecurityUser, ordered for display. It is Shared, so it works without an
        ''' instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim Result As PropertyDescriptorCollection
            Dim Sorter As String()

            ' VB ReDim takes an upper bound, so Sorter(30) makes 31 slots, indices 0 to 30, and
            ' the assignments below fill each of them exactly once.
            ReDim Sorter(30)

            ' This sequence sets the display order: identity fields first, then flags, contact
            ' data, audit fields, password and lock data, and customer links. Add new bindable
            ' properties here to give them a fixed place.
            Sorter(0) = "UserId"
            Sorter(1) = "UserName"
            Sorter(2) = "Description"
            Sorter(3) = "ActiveFlag"
            Sorter(4) = "NetworkAccountFlag"
            Sorter(5) = "SuperUserFlag"
            Sorter(6) = "BroadcastUserId"
            Sorter(7) = "ReplyToEmailAddress"
            Sorter(8) = "FaxEmailAddress"
            Sorter(9) = "FaxName"
            Sorter(10) = "LanguageCode"
            Sorter(11) = "AddedBy"
            Sorter(12) = "AddedOn"
            Sorter(13) = "ChangedBy"
            Sorter(14) = "ChangedOn"
            Sorter(15) = "ConcurrencyId"
            Sorter(16) = "BroadcastPassword"
            Sorter(17) = "LastPasswordChangeDate"
            Sorter(18) = "IsPasswordChangeRequired"
            Sorter(19) = "EmailAddress"
            Sorter(20) = "AccountExpirationDate"
            Sorter(21) = "IsUserLocked"
            Sorter(22) = "LockedoutTime"
            Sorter(23) = "SubCustomerId"
            Sorter(24) = "MasterCustomerId"
            Sorter(25) = "PrimarySearchGroup"
            Sorter(26) = "NetworkId"
            Sorter(27) = "AllowEmailAlertFlag"
            Sorter(28) = "ManagedByUserId"
            Sorter(29) = "ContactTrackingStaffFlag"
            Sorter(30) = "AutoCreateBatchFlag"

            ' A one-element filter array: only properties marked BindableAttribute(True) pass
            ' through GetProperties.
            Dim Attributes(0) As Attribute
            Attributes(0) = New BindableAttribute(True)

            ' The concrete type is resolved from the interface at runtime through
            ' App.GetAPITypeForInterface, so a registered subclass can add bindable properties to
            ' the result.
            Result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityUser)), Attributes)

            ' PropertyDescriptorCollection.Sort(String()) returns a new collection. Names listed
            ' in Sorter come first in array order, and any other returned properties follow in the
            ' default alphabetical order. For example, a bindable LabelName would come after
            ' AutoCreateBatchFlag.
            Result = Result.Sort(Sorter)

            Return Result

        End Function
#End Region


#Region "Properties"

        ''' <summary>
        ''' Stored properties pass NameOf of themselves to Getter and Setter, so the field key is
        ''' the property name. Renaming a property changes its key too, and the underlying field
        ''' name must change with it.
        ''' </summary>
        Public Overridable Property UserId As String Implements IPersonaSecurityUser.UserId
            Get
                Return Getter(NameOf(UserId))
            End Get
            Set(Value As String)
                Setter(NameOf(UserId), Value)
            End Set
        End Property
        Public Overridable Property UserName As String Implements IPersonaSecurityUser.UserName
            Get
                Return Getter(NameOf(UserName))
            End Get
            Set(Value As String)
                Setter(NameOf(UserName), Value)
            End Set
        End Property
        Public Overridable Property Description As String Implements IPersonaSecurityUser.Description
            Get
                Return Getter(NameOf(Description))
            End Get
            Set(Value As String)
                Setter(NameOf(Description), Value)
            End Set
        End Property
        ''' <summary>
        ''' Flag properties are typed Boolean here, but their value comes from the same Getter used
        ''' for strings.
        ''' </summary>
        Public Overridable Property ActiveFlag As Boolean Implements IPersonaSecurityUser.ActiveFlag
            Get
                Return Getter(NameOf(ActiveFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(ActiveFlag), Value)
            End Set
        End Property
        Public Overridable Property NetworkAccountFlag As Boolean Implements IPersonaSecurityUser.NetworkAccountFlag
            Get
                Return Getter(NameOf(NetworkAccountFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(NetworkAccountFlag), Value)
            End Set
        End Property
        Public Overridable Property SuperUserFlag As Boolean Implements IPersonaSecurityUser.SuperUserFlag
            Get
                Return Getter(NameOf(SuperUserFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(SuperUserFlag), Value)
            End Set
        End Property
        Public Overridable Property BroadcastUserId As String Implements IPersonaSecurityUser.BroadcastUserId
            Get
                Return Getter(NameOf(BroadcastUserId))
            End Get
            Set(Value As String)
                Setter(NameOf(BroadcastUserId), Value)
            End Set
        End Property
        Public Overridable Property ReplyToEmailAddress As String Implements IPersonaSecurityUser.ReplyToEmailAddress
            Get
                Return Getter(NameOf(ReplyToEmailAddress))
            End Get
            Set(Value As String)
                Setter(NameOf(ReplyToEmailAddress), Value)
            End Set
        End Property
        Public Overridable Property FaxEmailAddress As String Implements IPersonaSecurityUser.FaxEmailAddress
            Get
                Return Getter(NameOf(FaxEmailAddress))
            End Get
            Set(Value As String)
                Setter(NameOf(FaxEmailAddress), Value)
            End Set
        End Property
        Public Overridable Property FaxName As String Implements IPersonaSecurityUser.FaxName
            Get
                Return Getter(NameOf(FaxName))
            End Get
            Set(Value As String)
                Setter(NameOf(FaxName), Value)
            End Set
        End Property
        ''' <summary>
        ''' Holds the language as an ICode object. LanguageCodeString below is its string view over
        ''' the same stored field.
        ''' </summary>
        Public Overridable Property LanguageCode As ICode Implements IPersonaSecurityUser.LanguageCode
            Get
                Return Getter(NameOf(LanguageCode))
            End Get
            Set(Value As ICode)
                Setter(NameOf(LanguageCode), Value)
            End Set
        End Property
        ''' <summary>
        ''' Unlike its neighbours, this property is not Overridable, so subclasses cannot replace
        ''' the string mapping.
        ''' </summary>
        Public Property LanguageCodeString As String Implements IPersonaSecurityUser.LanguageCodeString
            Get
                ' Reads the LanguageCode field, not a separate one, with True as the extra Getter
                ' argument; the ICode getter above omits that argument.
                Return Getter(NameOf(LanguageCode), True)
            End Get
            Set(Value As String)
                ' LanguageCode here is the current ICode property: its List looks up Value, and
                ' the result goes back through the LanguageCode setter, so the store is written
                ' only in that one place.
                Me.LanguageCode = LanguageCode.List(Value).ToCodeObject
            End Set
        End Property
        ''' <summary>
        ''' The audit properties have no setter here, so this class offers no way to change who
        ''' added or changed the record, or when.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IPersonaSecurityUser.AddedBy
            Get
                Return Getter(NameOf(AddedBy))
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn As Date Implements IPersonaSecurityUser.AddedOn
            Get
                Return Getter(NameOf(AddedOn))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy As String Implements IPersonaSecurityUser.ChangedBy
            Get
                Return Getter(NameOf(ChangedBy))
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn As Date Implements IPersonaSecurityUser.ChangedOn
            Get
                Return Getter(NameOf(ChangedOn))
            End Get
        End Property
        ''' <summary>
        ''' ConcurrencyId is exposed read-only as a Long. Nothing in this class writes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IPersonaSecurityUser.ConcurrencyId
            Get
                Return Getter(NameOf(ConcurrencyId))
            End Get
        End Property
        ''' <summary>
        ''' The password inputs start as String.Empty and stay in Friend fields on the instance,
        ''' outside the Getter and Setter store, so they are never part of that field store.
        ''' </summary>
        Friend _CurrentPassword As String = String.Empty
        Public Overridable Property CurrentPassword As String Implements IPersonaSecurityUser.CurrentPassword
            Get
                Return _CurrentPassword
            End Get
            Set(Value As String)
                _CurrentPassword = Value
            End Set
        End Property
        ''' <summary>
        ''' Held only on this instance, like CurrentPassword. No code here compares it with
        ''' NewPassword.
        ''' </summary>
        Friend _NewPasswordConfirmed As String = String.Empty
        Public Overridable Property NewPasswordConfirmed As String Implements IPersonaSecurityUser.NewPasswordConfirmed
            Get
                Return _NewPasswordConfirmed
            End Get
            Set(Value As String)
                _NewPasswordConfirmed = Value
            End Set
        End Property
        ''' <summary>
        ''' Unlike the three password inputs, BroadcastPassword is read and written through the
        ''' field store.
        ''' </summary>
        Public Overridable Property BroadcastPassword As String Implements IPersonaSecurityUser.BroadcastPassword
            Get
                Return Getter(NameOf(BroadcastPassword))
            End Get
            Set(Value As String)
                Setter(NameOf(BroadcastPassword), Value)
            End Set
        End Property
        ''' <summary>
        ''' Member collections are read-only here and come from Getter, so their contents are
        ''' changed through the collection objects, not by replacing the property.
        ''' </summary>
        Public Overridable ReadOnly Property MemberGroups As IPersonaSecurityGroupMembers Implements IPersonaSecurityUser.MemberGroups
            Get
                Return Getter(NameOf(MemberGroups))
            End Get
        End Property
        ''' <summary>
        ''' Defaults to String.Empty and lives only on this instance.
        ''' </summary>
        Friend _NewPassword As String = String.Empty
        Public Overridable Property NewPassword As String Implements IPersonaSecurityUser.NewPassword
            Get
                Return _NewPassword
            End Get
            Set(Value As String)
                _NewPassword = Value
            End Set
        End Property
        Public Overridable ReadOnly Property MemberAccesspoints As IPersonaSecurityAccesspoints Implements IPersonaSecurityUser.MemberAccesspoints
            Get
                Return Getter(NameOf(MemberAccesspoints))
            End Get
        End Property
        ''' <summary>
        ''' Permission flags like this one default to False and have only getters, so their values
        ''' come from assembly code writing the Friend fields.
        ''' </summary>
        Friend _CanUseApplicationDesigner As Boolean
        Public Overridable ReadOnly Property CanUseApplicationDesigner As Boolean Implements IPersonaSecurityUser.CanUseApplicationDesigner
            Get
                Return _CanUseApplicationDesigner
            End Get

        End Property
        ''' <summary>
        ''' Same pattern as the flag above: False until code in the assembly assigns the field.
        ''' </summary>
        Friend _CanUseDatabaseDesigner As Boolean
        Public Overridable ReadOnly Property CanUseDatabaseDesigner As Boolean Implements IPersonaSecurityUser.CanUseDatabaseDesigner
            Get
                Return _CanUseDatabaseDesigner
            End Get

        End Property
        ''' <summary>
        ''' Read-only flag backed by a Friend field, False by default.
        ''' </summary>
        Friend _CanPublishScreens As Boolean
        Public Overridable ReadOnly Property CanPublishScreens As Boolean Implements IPersonaSecurityUser.CanPublishScreens
            Get
                Return _CanPublishScreens
            End Get

        End Property
        ''' <summary>
        ''' Comes from Getter like the other member collections; there is no setter.
        ''' </summary>
        Public Overridable ReadOnly Property MemberApplicationPermissions As IPersonaSecurityApplicationPermissions Implements IPersonaSecurityUser.MemberApplicationPermissions
            Get
                Return Getter(NameOf(MemberApplicationPermissions))
            End Get
        End Property
        Public Overridable ReadOnly Property MemberPersonas As IPersonaSecurityPersonaMembers Implements IPersonaSecurityUser.MemberPersonas
            Get
                Return Getter(NameOf(MemberPersonas))
            End Get
        End Property
        ''' <summary>
        ''' LastPasswordChangeDate and IsPasswordChangeRequired are both stored fields. No code in
        ''' this class links one to the other.
        ''' </summary>
        Public Overridable Property LastPasswordChangeDate As Date Implements IPersonaSecurityUser.LastPasswordChangeDate
            Get
                Return Getter(NameOf(LastPasswordChangeDate))
            End Get
            Set(Value As Date)
                Setter(NameOf(LastPasswordChangeDate), Value)
            End Set
        End Property
        Public Overridable Property IsPasswordChangeRequired As Boolean Implements IPersonaSecurityUser.IsPasswordChangeRequired
            Get
                Return Getter(NameOf(IsPasswordChangeRequired))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(IsPasswordChangeRequired), Value)
            End Set
        End Property
        ''' <summary>
        ''' The byte array is Nothing until assembly code assigns the field, so callers must allow
        ''' for a null result.
        ''' </summary>
        Friend _PeeBytes As Byte()
        Public Overridable ReadOnly Property PeeBytes As Byte() Implements IPersonaSecurityUser.PeeBytes
            Get
                Return _PeeBytes
            End Get

        End Property
        ''' <summary>
        ''' Organisation memberships come through Getter and are read-only on this object.
        ''' </summary>
        Public Overridable ReadOnly Property MemberOrganizations As IPersonaSecurityOrganizationMembers Implements IPersonaSecurityUser.MemberOrganizations
            Get
                Return Getter(NameOf(MemberOrganizations))
            End Get
        End Property
        Public Overridable Property EmailAddress As String Implements IPersonaSecurityUser.EmailAddress
            Get
                Return Getter(NameOf(EmailAddress))
            End Get
            Set(Value As String)
                Setter(NameOf(EmailAddress), Value)
            End Set
        End Property
        ''' <summary>
        ''' The ViewOnly members return separate list types from MemberGroups and MemberPersonas,
        ''' each read by its own key.
        ''' </summary>
        Public Overridable ReadOnly Property MemberGroupViewOnly As IPersonaSecurityGroupMemberViewList Implements IPersonaSecurityUser.MemberGroupViewOnly
            Get
                Return Getter(NameOf(MemberGroupViewOnly))
            End Get
        End Property
        Public Overridable ReadOnly Property MemberPersonaViewOnly As IPersonaSecurityPersonaMemberViewList Implements IPersonaSecurityUser.MemberPersonaViewOnly
            Get
                Return Getter(NameOf(MemberPersonaViewOnly))
            End Get
        End Property
        ''' <summary>
        ''' Stored as a Date; this class sets no default and does no range check.
        ''' </summary>
        Public Overridable Property AccountExpirationDate As Date Implements IPersonaSecurityUser.AccountExpirationDate
            Get
                Return Getter(NameOf(AccountExpirationDate))
            End Get
            Set(Value As Date)
                Setter(NameOf(AccountExpirationDate), Value)
            End Set
        End Property
        ''' <summary>
        ''' The administrator and debug-tool flags follow the permission-flag pattern: False until
        ''' set in the assembly.
        ''' </summary>
        Friend _IsAdministrator As Boolean
        Public Overridable ReadOnly Property IsAdministrator As Boolean Implements IPersonaSecurityUser.IsAdministrator
            Get
                Return _IsAdministrator
            End Get

        End Property
        Friend _CanUseDebugTools As Boolean
        Public Overridable ReadOnly Property CanUseDebugTools As Boolean Implements IPersonaSecurityUser.CanUseDebugTools
            Get
                Return _CanUseDebugTools
            End Get

        End Property
        ''' <summary>
        ''' IsUserLocked and LockedoutTime are independent stored fields; setting one here does not
        ''' update the other.
        ''' </summary>
        Public Overridable Property IsUserLocked As Boolean Implements IPersonaSecurityUser.IsUserLocked
            Get
                Return Getter(NameOf(IsUserLocked))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(IsUserLocked), Value)
            End Set
        End Property
        Public Overridable Property LockedoutTime As Date Implements IPersonaSecurityUser.LockedoutTime
            Get
                Return Getter(NameOf(LockedoutTime))
            End Get
            Set(Value As Date)
                Setter(NameOf(LockedoutTime), Value)
            End Set
        End Property
        ''' <summary>
        ''' Login history is read-only and comes from Getter, with no setter on this object.
        ''' </summary>
        Public Overridable ReadOnly Property LoginHistories As IPersonaSecurityUserLoginHistories Implements IPersonaSecurityUser.LoginHistories
            Get
                Return Getter(NameOf(LoginHistories))
            End Get
        End Property
        ''' <summary>
        ''' SubCustomerId is an Integer while MasterCustomerId is a String, matching the types the
        ''' interface declares.
        ''' </summary>
        Public Overridable Property SubCustomerId As Integer Implements IPersonaSecurityUser.SubCustomerId
            Get
                Return Getter(NameOf(SubCustomerId))
            End Get
            Set(Value As Integer)
                Setter(NameOf(SubCustomerId), Value)
            End Set
        End Property
        Public Overridable Property MasterCustomerId As String Implements IPersonaSecurityUser.MasterCustomerId
            Get
                Return Getter(NameOf(MasterCustomerId))
            End Get
            Set(Value As String)
                Setter(NameOf(MasterCustomerId), Value)
            End Set
        End Property
        Public Overridable Property PrimarySearchGroup As String Implements IPersonaSecurityUser.PrimarySearchGroup
            Get
                Return Getter(NameOf(PrimarySearchGroup))
            End Get
            Set(Value As String)
                Setter(NameOf(PrimarySearchGroup), Value)
            End Set
        End Property
        ''' <summary>
        ''' LabelName is settable but kept only on this instance, starting as String.Empty.
        ''' </summary>
        Friend _LabelName As String = String.Empty
        Public Overridable Property LabelName As String Implements IPersonaSecurityUser.LabelName
            Get
                Return _LabelName
            End Get
            Set(Value As String)
                _LabelName = Value
            End Set
        End Property
        ''' <summary>
        ''' PrimarySearchGroupName is held apart from the stored PrimarySearchGroup, and nothing
        ''' here keeps the two in step when the group changes.
        ''' </summary>
        Friend _PrimarySearchGroupName As String = String.Empty
        Public Overridable ReadOnly Property PrimarySearchGroupName As String Implements IPersonaSecurityUser.PrimarySearchGroupName
            Get
                Return _PrimarySearchGroupName
            End Get

        End Property
        ''' <summary>
        ''' NetworkId is a stored field. IsNetworkIDValid above does not read it here, because that
        ''' method always throws.
        ''' </summary>
        Public Overridable Property NetworkId As String Implements IPersonaSecurityUser.NetworkId
            Get
                Return Getter(NameOf(NetworkId))
            End Get
            Set(Value As String)
                Setter(NameOf(NetworkId), Value)
            End Set
        End Property
        Public Overridable Property AllowEmailAlertFlag As Boolean Implements IPersonaSecurityUser.AllowEmailAlertFlag
            Get
                Return Getter(NameOf(AllowEmailAlertFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(AllowEmailAlertFlag), Value)
            End Set
        End Property
        Public Overridable Property ManagedByUserId As String Implements IPersonaSecurityUser.ManagedByUserId
            Get
                Return Getter(NameOf(ManagedByUserId))
            End Get
            Set(Value As String)
                Setter(NameOf(ManagedByUserId), Value)
            End Set
        End Property
        ''' <summary>
        ''' The ArrayList is Nothing until assembly code assigns it, and callers receive the same
        ''' list object the field holds.
        ''' </summary>
        Friend _ManagerForUsersList As ArrayList
        Public Overridable ReadOnly Property ManagerForUsersList As ArrayList Implements IPersonaSecurityUser.ManagerForUsersList
            Get
                Return _ManagerForUsersList
            End Get

        End Property
        ''' <summary>
        ''' The batch lists use IARBatches from AccountingInfo. Both are Nothing by default, and
        ''' both are read-only through the properties.
        ''' </summary>
        Friend _OpenFarBatches As IARBatches
        Public Overridable ReadOnly Property OpenFarBatches As IARBatches Implements IPersonaSecurityUser.OpenFarBatches
            Get
                Return _OpenFarBatches
            End Get
        End Property
        Friend _AvailableFarBatches As IARBatches
        Public Overridable ReadOnly Property AvailableFarBatches As IARBatches Implements IPersonaSecurityUser.AvailableFarBatches
            Get
                Return _AvailableFarBatches
            End Get
        End Property
        ''' <summary>
        ''' ContactTrackingStaffFlag and AutoCreateBatchFlag fill the last two Sorter slots, 29 and
        ''' 30, so they close the ordered part of PropertyDescriptors.
        ''' </summary>
        Public Overridable Property ContactTrackingStaffFlag As Boolean Implements IPersonaSecurityUser.ContactTrackingStaffFlag
            Get
                Return Getter(NameOf(ContactTrackingStaffFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(ContactTrackingStaffFlag), Value)
            End Set
        End Property
        ''' <summary>
        ''' The last stored flag; adding a property after it needs a matching Sorter entry, with the
        ''' ReDim bound raised, to keep a fixed display position.
        ''' </summary>
        Public Overridable Property AutoCreateBatchFlag As Boolean Implements IPersonaSecurityUser.AutoCreateBatchFlag
            Get
                Return Getter(NameOf(AutoCreateBatchFlag))
            End Get
            Set(Value As Boolean)
                Setter(NameOf(AutoCreateBatchFlag), Value)
            End Set
        End Property
#End Region


    End Class


End Namespace
