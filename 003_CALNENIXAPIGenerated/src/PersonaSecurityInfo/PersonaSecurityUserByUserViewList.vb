' Holds a bindable, serializable list of user rows read from the database view
' PSM_USER_BY_USER_VW, built on the shared BusinessObjectCollection base. InitializeClass names
' the list and resolves the concrete list and item types from their interfaces through
' [Global].App. InitializeSchema reads the list interface set there, so it needs InitializeClass
' to have run first; it then builds a schema that maps each item property to a view column.
' Fill(UserId) replaces the base filter with a single UserId criterion and then runs the base
' load. The typed Item, Add, AddNew, CreateNew and Remove members cast to and from
' IPersonaSecurityUserByUserView, and the shared PropertyDescriptors function exposes the item
' type's descriptors for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of Persona Security User By User objects
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable(), Description("A collection of Persona Security User By User objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class PersonaSecurityUserByUserViewList
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityUserByUserViewList

#Region "	Constructors	"

        ''' <summary>
        ''' Runs only the base parameterless constructor. The trace line below is compiled into
        ''' DEBUG builds only, so in release builds this constructor adds nothing to the base.
        ''' </summary>
        Public Sub New()
#If DEBUG Then
            ' Writes the runtime type's full name followed by ".New" under the "API" category.
            ' GetType returns the most derived type, so a subclass logs its own name here.
            Debug.WriteLine(String.Format("{0}.New", Me.GetType.FullName), "API")
#End If
            ' Default constructor must be explicitly defined
            ' since we are also creating a constructor which
            ' has parameters.
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base collection
        ''' unchanged; this class neither stores nor checks them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the list as a named child of another business object. InitializeClass supplies a
        ''' default only when Name is empty, so the name given here is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that .NET serialization calls to rebuild the list from
        ''' stored state; the base class does all the restoring.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "	Class Member Functions Override	"

        ''' <summary>
        ''' Sets the list's name, namespace and the four interface and type fields that the typed
        ''' members and InitializeSchema rely on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' An empty name, such as the one left by the parameterless constructor, becomes the
            ' class name. A name set earlier by a caller is left alone.
            If Name.Length = 0 Then
                Name = "PersonaSecurityUserByUserViewList"
            End If

            ' Tags the list with the PersonaSecurityInfo namespace value from the shared
            ' enumeration.
            Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo

            ' Define both interface and Type of List Class.
            _ListInterface = GetType(IPersonaSecurityUserByUserViewList)
            ' The concrete list type is looked up at runtime from the interface rather than named
            ' here, so whichever type [Global].App maps to the interface is the one recorded.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            ' Define both Interface and Type of Item within
            ' this collection.
            _ItemInterface = GetType(IPersonaSecurityUserByUserView)
            ' PropertyDescriptors below uses the same lookup on the same interface, so both work
            ' with the same concrete item class.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "	Indexers	"

        ''' <summary>
        ''' Returns the specified item
        ''' as an IPersonaSecurityUserByUserView interface type.
        ''' </summary>
        ''' <returns>PersonaSecurityUserByUserView</returns>
        Default Overloads Public ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityUserByUserView Implements IPersonaSecurityUserByUserViewList.Item
            Get

                ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes
                ' 0 to 2 return items, while -1 or 3 return Nothing, so callers must test the
                ' result. And evaluates both comparisons, but neither one has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to the item interface; an item that does not implement
                    ' it would raise an invalid cast here.
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityUserByUserView)
                Else
                    Return Nothing
                End If

            End Get
        End Property

#End Region

#Region "	Public Functions	"

        ''' <summary>
        ''' Loads the rows for one user by setting the filter and then delegating to the base Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal UserId As String)
            ' Reset runs first so that criteria from an earlier Fill do not stay in the filter
            ' alongside the new UserId and narrow the result.
            Me.Filter.Reset()
            Me.Filter.Add("UserId", UserId)
            ' The parameterless base Fill does the actual load, using the filter just built.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Shadows the base Add so that callers of the interface get a typed parameter and an index
        ''' back.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IPersonaSecurityUserByUserView) As Integer Implements IPersonaSecurityUserByUserViewList.Add
            MyBase.Add(Item)
            ' Count - 1 is the new item's index when the base appends at the end. For example, a
            ' list of 3 grows to 4 and 3 is returned.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Add a PersonaSecurityUserByUserView to to list.
        ''' </summary>
        ''' <returns>The PersonaSecurityUserByUserView that was added.</returns>
        ''' <remarks>
        ''' This routine is used to bind a new unsaved object to
        ''' the list such as a newing up a new row in a datagrid.
        ''' </remarks>
        Public Shadows Function AddNew() As IPersonaSecurityUserByUserView Implements IPersonaSecurityUserByUserViewList.AddNew
            ' The object comes from the base AddNew, and this method only casts it to the item
            ' interface for typed callers such as grid binding.
            Return CType(MyBase.AddNew, IPersonaSecurityUserByUserView)
        End Function


        ''' <summary>
        ''' Builds a new item through the base and marks it as new, without going through the AddNew
        ''' binding path.
        ''' </summary>
        Public Function CreateNew() As IPersonaSecurityUserByUserView Implements IPersonaSecurityUserByUserViewList.CreateNew
            Dim obj As IBusinessObject

            obj = MyBase.BaseCreateNew
            ' IsNewObjectFlag is set here explicitly, so the returned object is treated as unsaved
            ' whatever state BaseCreateNew left it in.
            obj.IsNewObjectFlag = True
            Return CType(obj, IPersonaSecurityUserByUserView)
        End Function


        ''' <summary>
        ''' Typed wrapper that hands the item to the base Remove unchanged.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IPersonaSecurityUserByUserView) Implements IPersonaSecurityUserByUserViewList.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "	Initialize Schema	"

        ''' <summary>
        ''' Describes how each item property maps to the view: its column, .NET type, caption,
        ''' length or range limits, required status and defaults.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim aSchema As ISchema

            'Instantiate the intrinic schema object.
            aSchema = New Schema()

            ' The schema name comes from _ListInterface, so InitializeClass must already have set
            ' it; if it is still Nothing, this line throws a NullReferenceException.
            aSchema.Name = _ListInterface.FullName
            aSchema.ItemCaption = "Persona Security User By User"
            aSchema.TableName = "PSM_USER_BY_USER_VW"
            ' The schema is marked as a view, not a table, through DatabaseObjectTypeEnum.View.
            aSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region "	Define the properties	"

            ' Properties are added to the schema in the order they are declared below, each built
            ' fully in its With block before aSchema.Add.
            Dim aUserId As New StringValuePropertyInfo
            With aUserId
                .Name = "UserId"
                .ColumnName = "USER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "User Id"
                .Description = "This value property displays the user ID."
                .IsValueType = True
                .IsRequired = True
                ' UserId is the only property in this schema given a KeyPosition, so it alone
                ' forms the key; it is also the column that Fill(UserId) filters on.
                .KeyPosition = 1
                .MaxLength = 20
                ' Uppercase capitalization is set on the ID-like strings: UserId, LanguageCode,
                ' BroadcastUserId, AddedBy and ChangedBy.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aUserId)

            Dim aUserName As New StringValuePropertyInfo
            With aUserName
                .Name = "UserName"
                .ColumnName = "USER_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "User Name"
                .Description = "This value property displays the user's name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                ' FULL_NAME with MaxLength 80 is shared with FaxName, just as USER_ID with
                ' MaxLength 20 is shared by the ID and audit-user fields.
                .TypeRef = "FULL_NAME"
            End With
            aSchema.Add(aUserName)

            Dim aDescription As New StringValuePropertyInfo
            With aDescription
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            aSchema.Add(aDescription)

            ' The Boolean flags share TypeRef YES_NO and differ only in their defaults: ActiveFlag
            ' and PasswordChangeReqFlag default to True, while SegmentControlFlag and
            ' SuperUserFlag default to False.
            Dim aActiveFlag As New BooleanValuePropertyInfo
            With aActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Active Flag"
                .Description = "This value property displays whether the user is active."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            aSchema.Add(aActiveFlag)

            Dim aLastLoginDatetime As New DateValuePropertyInfo
            With aLastLoginDatetime
                .Name = "LastLoginDatetime"
                .ColumnName = "LAST_LOGIN_DATETIME"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Last Login Datetime"
                .Description = "This value property displays the last date and time the user logged-in."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' The date fields use DateValuePropertyInfo with TypeRef "datetime" and set no
                ' length or range limits.
                .TypeRef = "datetime"
            End With
            aSchema.Add(aLastLoginDatetime)

            Dim aLastLogoutDatetime As New DateValuePropertyInfo
            With aLastLogoutDatetime
                .Name = "LastLogoutDatetime"
                .ColumnName = "LAST_LOGOUT_DATETIME"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Last Logout Datetime"
                .Description = "This value property displays the last date and time the user logged-out."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            aSchema.Add(aLastLogoutDatetime)

            Dim aSegmentControlFlag As New BooleanValuePropertyInfo
            With aSegmentControlFlag
                .Name = "SegmentControlFlag"
                .ColumnName = "SEGMENT_CONTROL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Segment Control Flag"
                .Description = "This value property allows for the setting of the Segment Control flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            aSchema.Add(aSegmentControlFlag)

            Dim aLanguageCode As New StringValuePropertyInfo
            With aLanguageCode
                .Name = "LanguageCode"
                .ColumnName = "LANGUAGE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Language Code"
                .Description = "This value property displays the language code."
                .IsValueType = True
                ' LanguageCode is required and capped at 6 characters.
                .IsRequired = True
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LANGUAGE_CODE"
            End With
            aSchema.Add(aLanguageCode)

            Dim aSuperUserFlag As New BooleanValuePropertyInfo
            With aSuperUserFlag
                .Name = "SuperUserFlag"
                .ColumnName = "SUPER_USER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Super User Flag"
                .Description = "This value property displays whether the user is a Super User."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            aSchema.Add(aSuperUserFlag)

            Dim aBroadcastUserId As New StringValuePropertyInfo
            With aBroadcastUserId
                .Name = "BroadcastUserId"
                .ColumnName = "BROADCAST_USER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Broadcast User Id"
                .Description = "This value property displays the broadcast user ID."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aBroadcastUserId)

            Dim aBroadcastPassword As New StringValuePropertyInfo
            With aBroadcastPassword
                .Name = "BroadcastPassword"
                .ColumnName = "BROADCAST_PASSWORD"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Broadcast Password"
                .Description = "This value property displays the broadcast password."
                .IsValueType = True
                ' This is the longest string limit in the schema, at 8000, and it uses the plain
                ' TypeRef nvarchar instead of a named domain type.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "nvarchar"
            End With
            aSchema.Add(aBroadcastPassword)

            Dim aEmailAddress As New StringValuePropertyInfo
            With aEmailAddress
                .Name = "EmailAddress"
                .ColumnName = "EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Email Address"
                .Description = "This value property displays the user's email address."
                .IsValueType = True
                .MaxLength = 100
                ' The same expression is set on ReplyToEmailAddress, which also shares TypeRef
                ' EMAIL_ADDRESS and MaxLength 100. Change both together.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            aSchema.Add(aEmailAddress)

            Dim aReplyToEmailAddress As New StringValuePropertyInfo
            With aReplyToEmailAddress
                .Name = "ReplyToEmailAddress"
                .ColumnName = "REPLY_TO_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Reply To Email Address"
                .Description = "This value property displays the email addressed to be replied to."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            aSchema.Add(aReplyToEmailAddress)

            Dim aFaxEmailAddress As New StringValuePropertyInfo
            With aFaxEmailAddress
                .Name = "FaxEmailAddress"
                .ColumnName = "FAX_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Fax Email Address"
                .Description = "This value property displays the fax number associated with the email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = ""
                .AccessModifier = AccessModifiers.Public
                ' Unlike the two email fields above, this one uses TypeRef varchar instead of
                ' EMAIL_ADDRESS, although its MaxLength is the same 100.
                .TypeRef = "varchar"
            End With
            aSchema.Add(aFaxEmailAddress)

            Dim aFaxName As New StringValuePropertyInfo
            With aFaxName
                .Name = "FaxName"
                .ColumnName = "FAX_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Fax Name"
                .Description = "This value property displays the name associated with the fax number."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            aSchema.Add(aFaxName)

            Dim aPasswordChangeReqFlag As New BooleanValuePropertyInfo
            With aPasswordChangeReqFlag
                .Name = "PasswordChangeReqFlag"
                .ColumnName = "PASSWORD_CHANGE_REQ_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Password Change Req Flag"
                .Description = "This value property displays whether to require a password change."
                .IsValueType = True
                ' A new row defaults to requiring a password change (True).
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            aSchema.Add(aPasswordChangeReqFlag)

            Dim aLastPasswordChangeDate As New DateValuePropertyInfo
            With aLastPasswordChangeDate
                .Name = "LastPasswordChangeDate"
                .ColumnName = "LAST_PASSWORD_CHANGE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Last Password Change Date"
                .Description = "This value property displays the date the password was last changed."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            aSchema.Add(aLastPasswordChangeDate)

            Dim aAddedBy As New StringValuePropertyInfo
            With aAddedBy
                .Name = "AddedBy"
                ' The audit properties map to the columns ADDOPER, ADDDATE, MODOPER and MODDATE,
                ' whose names differ from the property names, so the link between them rests on
                ' ColumnName alone.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aAddedBy)

            Dim aAddedOn As New DateValuePropertyInfo
            With aAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                ' On the added side both AddedBy and AddedOn are required, while ChangedBy and
                ' ChangedOn are optional.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            aSchema.Add(aAddedOn)

            Dim aChangedBy As New StringValuePropertyInfo
            With aChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            aSchema.Add(aChangedBy)

            Dim aChangedOn As New DateValuePropertyInfo
            With aChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            aSchema.Add(aChangedOn)

            Dim aConcurrencyId As New LongValuePropertyInfo
            With aConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The range is symmetric, from -999,999,999,999 to 999,999,999,999, so values
                ' outside twelve digits fall outside it.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            aSchema.Add(aConcurrencyId)

            Dim aNetworkId As New StringValuePropertyInfo
            With aNetworkId
                .Name = "NetworkId"
                .ColumnName = "NETWORK_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Column
                .Caption = "Network ID"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                ' NetworkId is required and holds up to 256 characters, using TypeRef varchar.
                .MaxLength = 256
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            aSchema.Add(aNetworkId)

            ' The organization fields are code properties rather than plain columns: their Type is
            ' a code class and their PropertyType is Code instead of Column.
            Dim aOrganizationUnitId As New CodePropertyInfo
            With aOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AuthorizedOrganizationUnits)
                .Caption = "Organization Unit Id"
                .Description = "Org Unit ID code."
                .AccessModifier = AccessModifiers.Public
                ' The org unit code takes ORG_ID as a parameter, which ties the valid org unit
                ' values to the organization chosen in OrganizationId.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
            End With
            aSchema.Add(aOrganizationUnitId)

            ' OrganizationId declares no parameters, unlike OrganizationUnitId above.
            Dim aOrganizationId As New CodePropertyInfo
            With aOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AuthorizedOrganizations)
                .Caption = "Organization Id"
                .Description = "Organization ID"
                .AccessModifier = AccessModifiers.Public
            End With
            aSchema.Add(aOrganizationId)

#End Region

            ' Add the newly defined DataClass schema to the collection.
            Schemas.Add(aSchema)

        End Sub

#End Region

#Region "	Property Descriptors "

        ''' <summary>
        ''' Shared, so binding code can get the item columns without an instance of the list, for
        ''' example to build grid columns before any data is loaded.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim aPD As PropertyDescriptorCollection
            Dim aIBO As Global.System.Type
            Dim aMI As Global.System.Reflection.MethodInfo

            ' determine the class type
            aIBO = [Global].App.GetAPITypeForInterface(GetType(IPersonaSecurityUserByUserView))

            ' Static and Public restrict the search to public shared methods, and FlattenHierarchy
            ' also finds one declared on a base class of the item type.
            aMI = aIBO.GetMethod("PropertyDescriptors",
                                 Global.System.Reflection.BindingFlags.Static Or
                                 Global.System.Reflection.BindingFlags.Public Or
                                 Global.System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, the standard TypeDescriptor lookup of its
            ' public properties is used instead.
            If aMI Is Nothing Then
                aPD = Global.System.ComponentModel.TypeDescriptor.GetProperties(aIBO)
            Else
                ' Invoke gets Nothing as the target because the method is shared, and Nothing as
                ' the arguments because it is called with none; the result is cast to the
                ' descriptor collection.
                aPD = CType(aMI.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
            End If

            Return aPD

        End Function

#End Region

    End Class

End Namespace
