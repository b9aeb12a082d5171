' Holds the role based security users and is a typed layer over BusinessObjectCollection: each
' add, create and remove call is cast to IRoleBasedSecurityUser and handed to the base.
' InitializeClass resolves the concrete list and item types from their interfaces.
' InitializeSchema then describes how the RBS_USER table's columns map to item properties and adds
' two composite child lists joined on UserId. Fill(UserId) narrows the shared Filter to one user
' before the base load runs. PropertyDescriptors lets the item type supply its own binding
' descriptors through reflection.
Option Explicit On
Option Strict On

Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.RoleBasedSecurityInfo
Imports CALNENIX.API.OrganizationInfo

Namespace RoleBasedSecurityInfo
''' <summary>
''' Marked bindable and list-bindable so the collection can serve as a data-binding source. The list
''' and item types it works with are set in InitializeClass, not in the constructors.
''' </summary>
<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<Description("A collection of Role Based Security User objects")> _
Public Class RoleBasedSecurityUsers
    Inherits BusinessObjectCollection
    Implements IRoleBasedSecurityUsers

#Region "Constructors"
    ''' <summary>
    ''' Constructs an instance of the Role Based Security Users object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Constructs an instance of the Role Based Security Users object.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, _
                            ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs an instance of the Role Based Security Users object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String,
                            ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Constructs an instance of Role Based Security Users from serialization info
    ''' </summary>
    ''' <remarks>Used by the remoting framework in .Net</remarks>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Keeps any Name that is already set and falls back to the class name only when Name is empty.
    ''' It then records the namespace and the list and item types that the rest of the collection
    ''' relies on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length = 0 Then
            Name = "RoleBasedSecurityUsers"
        End If
        ' Tags the collection with the role based security namespace value from NamespaceEnum.
        CALNENIXNamespace = NamespaceEnum.RoleBasedSecurityInfo
        _ListInterface = GetType(IRoleBasedSecurityUsers)
        ' The concrete list and item types are looked up at run time from their interfaces through
        ' App.GetAPITypeForInterface, not named directly. Whatever implementation that lookup
        ' returns is the one used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IRoleBasedSecurityUser)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region "Object Properties"
    ''' <summary>
    ''' Gets the item at a specified index within the underline List object.
    ''' </summary>
    ''' <param name="nIndex">The index of the item to get.</param>
    ''' <value></value>
    ''' <returns>A IRoleBasedSecurityUser object</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IRoleBasedSecurityUser Implements IRoleBasedSecurityUsers.Item
        Get
            ' An out-of-range index returns Nothing instead of raising an error. With three items,
            ' indexes -1 and 3 both give Nothing, and 0 through 2 give the stored users.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IRoleBasedSecurityUser)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills the collection with a set of IRoleBasedSecurityUsers objects
    ''' </summary>
    ''' <param name="UserId"></param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal UserId As String)
        ' Filter is shared state on the collection. Resetting it first means criteria left from an
        ' earlier fill do not stay in it. Only the UserId condition is in place when the
        ' parameterless base Fill runs.
        Filter.Reset()
        Filter.Add("UserId", UserId)
        Fill()
    End Sub
    
#End Region

#Region "Type Safe Functions"

    ''' <summary>
    ''' Gets a <see cref="IRoleBasedSecurityUser">Role Based Security User Interface</see> created
    ''' from <see cref="CreateNew">CreateNew</see> method and returns the index in the underline List.
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <returns>The index of the Item added.</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Item As IRoleBasedSecurityUser) As Integer Implements IRoleBasedSecurityUsers.Add
        ' The returned index is Count - 1 taken after the add. That is the new item's position
        ' when the base appends at the end: a collection holding four users returns 4.
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a <see cref="IRoleBasedSecurityUser">IRoleBasedSecurityUser</see> object to the collection.
    ''' </summary>
    ''' <remarks>This override supplies a concrete type for the business objects.</remarks>
    Public Function AddNew() As IRoleBasedSecurityUser Implements IRoleBasedSecurityUsers.AddNew
        ' The base AddNew creates and adds the object. This call only narrows the result to the
        ' user interface.
        Return CType(MyBase.AddNew, IRoleBasedSecurityUser)
    End Function

    ''' <summary>
    ''' Creates a new <see cref="IRoleBasedSecurityUser">IRoleBasedSecurityUser</see> object but does not add
    ''' it to the collection.
    ''' </summary>
    ''' <returns>A <see cref="IRoleBasedSecurityUser">IRoleBasedSecurityUser</see> object.</returns>
    ''' <remarks>You must call the Add method to add the newly created 
    ''' <see cref="IRoleBasedSecurityUser">IRoleBasedSecurityUser</see>.</remarks>
    Public Function CreateNew() As IRoleBasedSecurityUser Implements IRoleBasedSecurityUsers.CreateNew
        ' BaseCreateNew builds an object that is not placed in the collection. It is flagged as
        ' new here before being returned, and it stays outside the collection until Add is called
        ' with it.
        Dim obj As IBusinessObject = MyBase.BaseCreateNew
        obj.IsNewObjectFlag = True
        Return CType(obj, IRoleBasedSecurityUser)
    End Function

    ''' <summary>
    ''' Removes a IRoleBasedSecurityUser based on the supplied object.
    ''' </summary>
    ''' <remarks>The object reference must match for the obj to be deleted.</remarks>
    Public Overloads Sub Remove(ByVal Item As IRoleBasedSecurityUser) Implements IRoleBasedSecurityUsers.Remove
        MyBase.Remove(Item)
    End Sub


#End Region

#Region "Property Descriptors"

   
    ''' <summary>
    ''' Builds the one schema for this collection. It is named after the list interface's full name
    ''' and mapped to the RBS_USER table. It reads _ListInterface, so InitializeClass must already
    ''' have run.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema

        oSchema = New Schema
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Role Based Security User"
        oSchema.TableName = "RBS_USER"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        With oSchema
            Dim userId As New StringValuePropertyInfo
            With userId
                .Name = "UserId"
                .ColumnName = "USER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "User Id"
                .Description = "This value property displays the user ID."
                .IsValueType = True
                .IsRequired = True
                ' UserId is the only property given a key position. Both child lists below join on
                ' it.
                .KeyPosition = 1
                .MaxLength = 128
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(userId)

            ' Password is required, with a declared length range of 5 to 128 characters.
            Dim Pawssword As New StringValuePropertyInfo
            With Pawssword
                .Name = "Password"
                .ColumnName = "PASSWORD"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Password"
                .Description = "This value property displays the password."
                .IsValueType = True
                .IsRequired = True
                .MinLength = 5
                .MaxLength = 128
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(Pawssword)

            ' The variable is named loginName, but the property it describes is UserName, stored
            ' in the USERNAME column.
            Dim loginName As New StringValuePropertyInfo
            With loginName
                .Name = "UserName"
                .ColumnName = "USERNAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "User Name"
                .Description = "This value property displays the user name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 128
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(loginName)

            ' Description is optional and allows up to 8000 characters, far longer than the
            ' 128-character identifiers above.
            Dim description As New StringValuePropertyInfo
            With description
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(description)

            ' Declared as a Boolean property with a default of True. TypeRef is given as varchar,
            ' the same as the string columns.
            Dim activeFlag As New BooleanValuePropertyInfo
            With activeFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active Flag"
                .Description = "This value property displays whether the user is active."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(activeFlag)


            ' The last log-in and log-out times carry no IsRequired setting, unlike the audit
            ' columns further down.
            Dim lastLoginTime As New DateValuePropertyInfo
            With lastLoginTime
                .Name = "LastLoginDateTime"
                .ColumnName = "LAST_LOGIN_DATETIME"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last Login Datetime"
                .Description = "This value property displays the date and time of the user's last log-in."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            .Add(lastLoginTime)


            Dim lastLogoutTime As New DateValuePropertyInfo
            With lastLogoutTime
                .Name = "LastLogoutDateTime"
                .ColumnName = "LAST_LOGOUT_DATETIME"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Last Logout Datetime"
                .Description = "This value property displays the date and time of the user's last log-out."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            .Add(lastLogoutTime)

            ' Audit fields map to ADDOPER, ADDDATE, MODOPER and MODDATE. The Added pair is marked
            ' required; the Changed pair is not.
            Dim AddedBy As New StringValuePropertyInfo
            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(AddedBy)

            Dim AddedOn As New DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when this schema is built, and keeps only the date
                ' part. A server time of 14:35 becomes that same day at 00:00. A schema kept for
                ' longer than a day keeps the date it was built on.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            .Add(AddedOn)

            Dim ChangedBy As New StringValuePropertyInfo
            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "varchar"
            End With
            .Add(ChangedBy)

            Dim ChangedOn As New DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "datetime"
            End With
            .Add(ChangedOn)

            ' ConcurrencyId is required, defaults to 0 and is bounded to plus or minus
            ' 999999999999 (twelve nines). It is stored as a numeric column.
            Dim ConcurrencyId As New DecimalValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999D
                .MaxValue = 999999999999D
                .AccessModifier = AccessModifiers.PublicReadOnly
                .TypeRef = "numeric"
            End With
            .Add(ConcurrencyId)
            ' Composite child list of group members joined from this user's UserId to theirs, with
            ' Update propagation on the pair. Its caption is empty, and it sets neither AutoInsert
            ' nor AutoDelete.
            Dim GroupMembers As New ListPropertyInfo
            With GroupMembers
                .Name = "GroupMembers"
                .Type = GetType(IRoleBasedSecurityGroupMembers)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the different group members."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IRoleBasedSecurityGroupMembers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.Update))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            .Add(GroupMembers)

            ' Composite child list of user options, joined on UserId in the same way as
            ' GroupMembers. It differs by declaring MaxOccurs 1 and by setting both AutoInsert and
            ' AutoDelete.
            Dim RoleBasedUserOptions As New ListPropertyInfo
            With RoleBasedUserOptions
                .Name = "RoleBasedUserOptions"
                .Type = GetType(IRoleBasedSecurityUserOptions)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Role Based User Options"
                .Description = "This list property displays the role based user's options."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IRoleBasedSecurityUserOptions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.Update))
                .Relationship.AutoInsert = True
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.PublicReadOnly
            End With
            .Add(RoleBasedUserOptions)

        End With

        'Add the schema to the collection
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Gets descriptors for binding by asking the concrete item type first. If that type exposes a
    ''' public static PropertyDescriptors, as the permission class above does, its ordered,
    ''' bindable-filtered list is returned. Otherwise every property TypeDescriptor reports for the
    ''' type is returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As System.Type = App.GetAPITypeForInterface(GetType(IRoleBasedSecurityUser))
        Dim oMethod As System.Reflection.MethodInfo

        ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors declared
        ' on a base class of the item type.
        oMethod = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' Invoked with no target and no arguments, which matches a shared function taking no
            ' parameters. The result is cast back to a PropertyDescriptorCollection.
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region
End Class

End Namespace
