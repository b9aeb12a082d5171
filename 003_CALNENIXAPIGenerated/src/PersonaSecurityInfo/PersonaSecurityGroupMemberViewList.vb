' Holds a list of group-membership view rows and tells the BusinessObjectCollection base how to
' load them. InitializeClass names the list and resolves its list and item types through
' App.GetAPITypeForInterface. InitializeSchema then declares the PSM_GROUP_MEMBER_VW view, its
' seven read-only columns and a four-part key. The four-argument Fill clears the base Filter, adds
' one condition per ID and runs the base Fill, while the typed accessors wrap base calls and cast
' results to IPersonaSecurityGroupMemberView.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
    ''' <summary>
    ''' A collection of Persona Security Group Member View objects
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True),
    Description("A collection of Persona Security Group Member View objects")>
    Public Class PersonaSecurityGroupMemberViewList
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityGroupMemberViewList

#Region "Constructors"

        ''' <summary>
        ''' Creates an empty instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructs a PersonaSecurityGroupMemberViewList collection object initialized with the specified name
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Business Methods"

        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced by the default, so a name already assigned is kept;
            ' Name must not be Nothing here because Length is read from it.
            If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityGroupMemberViewList"
            CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(IPersonaSecurityGroupMemberViewList)
            ' The concrete list and item types come from App.GetAPITypeForInterface rather than
            ' from GetType on these classes, so _ListType and _ItemType hold whatever type that
            ' mapping returns.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IPersonaSecurityGroupMemberView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityGroupMemberView
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return items, while -1 or 3 return Nothing.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityGroupMemberView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, GroupId As String, UserId As String)
            ' Reset runs before the four Adds, so the conditions for this call are built on a
            ' freshly reset filter.
            Me.Filter.Reset()
            ' Filter keys are schema property names, not column names, and are added in a
            ' different order from the parameters; every argument is added, empty or Nothing
            ' included, since no check is made.
            Me.Filter.Add("UserId", UserId)
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("GroupId", GroupId)
            Me.Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As IPersonaSecurityGroupMemberView) As Integer Implements IPersonaSecurityGroupMemberViewList.Add
            MyBase.Add(Item)
            ' The returned index is Count - 1 after the base Add, so it points at the new item
            ' only when the base Add appends at the end; with two items already present, it
            ' returns 2.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As IPersonaSecurityGroupMemberView Implements IPersonaSecurityGroupMemberViewList.AddNew
            Return CType(MyBase.AddNew(), IPersonaSecurityGroupMemberView)
        End Function

        Public Overloads Function CreateNew() As IPersonaSecurityGroupMemberView Implements IPersonaSecurityGroupMemberViewList.CreateNew
            ' Unlike AddNew, which returns whatever the base AddNew produces, this builds the
            ' object through BaseCreateNew and sets IsNewObjectFlag to True itself before the
            ' cast.
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return CType(Obj, IPersonaSecurityGroupMemberView)
        End Function

        Public Overloads Sub Remove(ByVal Item As IPersonaSecurityGroupMemberView) Implements IPersonaSecurityGroupMemberViewList.Remove
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            ' The schema name comes from _ListInterface, so InitializeClass must have set that
            ' field before this runs, or FullName is read on Nothing.
            Dim Schema As ISchema = New Core.Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Persona Security Group Member View"
            Schema.TableName = "PSM_GROUP_MEMBER_VW"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim prop As StringValuePropertyInfo

            prop = New StringValuePropertyInfo
            With prop
                .Name = "UserId"
                .ColumnName = "user_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "User Id"
                .Description = "This value property displays the user ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition orders the composite key independently of declaration order:
                ' OrganizationId is 1, OrganizationUnitId 2, GroupId 3 and UserId 4, so UserId is
                ' declared first but is the last key part.
                .KeyPosition = 4
                .MaxLength = 20
                ' Only the four ID columns get upper-case capitalization; GroupName and Selection
                ' carry no Capitalization setting.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(prop)
            prop = New StringValuePropertyInfo
            With prop
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(prop)
            prop = New StringValuePropertyInfo
            With prop
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(prop)
            prop = New StringValuePropertyInfo
            With prop
                .Name = "GroupId"
                .ColumnName = "group_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Group Id"
                .Description = "This value property displays the group ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 30
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "GROUP_CODE"
            End With
            Schema.Add(prop)
            prop = New StringValuePropertyInfo
            With prop
                .Name = "GroupName"
                .ColumnName = "group_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Group Name"
                .Description = "This value property displays the group name."
                .IsValueType = True
                .IsRequired = True
                ' GroupName is required but has no KeyPosition, so it is not part of the key.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(prop)
            prop = New StringValuePropertyInfo
            With prop
                .Name = "Selection"
                .ColumnName = "selection"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Selection"
                .Description = "This value property displays the selection."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(prop)
            Dim boolProp As BooleanValuePropertyInfo
            ' ActiveFlag uses BooleanValuePropertyInfo rather than the string property info,
            ' matching the Boolean getter on the item class, and sets no MaxLength.
            boolProp = New BooleanValuePropertyInfo
            With boolProp
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Active Flag"
                .Description = "This value property displays the ActiveFlag"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            Schema.Add(boolProp)
            Me.Schemas.Add(Schema)
        End Sub

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim propDescType As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupMemberView))
            ' Looks for a public static PropertyDescriptors method on the mapped item type;
            ' FlattenHierarchy lets a shared method declared on a base class be found too.
            Dim propDesc As System.Reflection.MethodInfo = propDescType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If propDesc Is Nothing Then
                ' When the item type has no such method, the plain TypeDescriptor property set is
                ' returned, without the Bindable filter or the custom order.
                Return TypeDescriptor.GetProperties(propDescType)
            End If
            ' Invoke gets Nothing as the target because the method is static, and Nothing as
            ' arguments because it takes no parameters.
            Return CType(propDesc.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region

    End Class
End Namespace
