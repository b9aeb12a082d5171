' A bindable collection of GL AR prepayment-account view items, backed by the
' FGL_AR_PPL_ACCOUNT_VW database view. InitializeClass sets the collection name, the namespace,
' and the list and item types, which it resolves from interfaces through App. InitializeSchema
' then maps fifteen properties to view columns, and every one of them is marked read-only. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection and cast its
' results to IGLARPplAccountView. The shared PropertyDescriptors method gets its descriptors from
' the item type by reflection. InitializeSchema reads _ListInterface, so it depends on
' InitializeClass having run first.
Option Strict On
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations
Namespace GeneralLedgerInfo
    <Serializable(),
    ComponentModel.ListBindable(True),
    ComponentModel.Bindable(True),
    ComponentModel.Description("A collection of GL AR Ppl Account View objects")>
    Public Class GLARPplAccountViewList
        Inherits BusinessObjectCollection
        Implements IGLARPplAccountViewList


#Region "Constructors"

        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' Hands the organization and organization unit IDs straight to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A caller-supplied Name survives initialization, because InitializeClass only fills in
        ''' the default name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Initialize Class"
        Protected Overrides Sub InitializeClass()
            ' Applies the default name only when Name is empty, so a name given through the
            ' constructor is kept.
            If Name.Length = 0 Then
                Name = "GLARPplAccountViewList"
            End If


            CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo

            ' The list and item types are looked up through App.GetAPITypeForInterface rather than
            ' taken from this class, so _ListType and _ItemType follow that mapping.
            _ListInterface = GetType(IGLARPplAccountViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IGLARPplAccountView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region "Item Property"
        ''' <summary>
        ''' Shadows the base indexer with an interface-typed one that returns Nothing for an
        ''' out-of-range index instead of throwing. With three items, indexes 0 to 2 return items,
        ''' while 3 and -1 both return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView
            Get

                If nIndex >= 0 And nIndex < Items.Count Then

                    ' DirectCast throws InvalidCastException if the stored item does not implement
                    ' IGLARPplAccountView.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView)
                End If
                Return Nothing
            End Get
        End Property
#End Region

#Region "Public Methods"
        Public Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView) As Integer
            MyBase.Add(Item)
            ' Returns Count - 1 after the base Add, so with two items already present the new item
            ' is reported at index 2. That index matches the item's position only if the base
            ' appends at the end.
            Return Me.Count - 1
        End Function

        Public Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and flags it as new before returning it. Unlike
        ''' AddNew, this method makes no Add call of its own.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView
            Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            Return DirectCast(NewObject, CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView)
        End Function
        ''' <summary>
        ''' Typed overload that forwards to the base Remove, so callers holding the interface type
        ''' need no cast.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Schema"
        ''' <summary>
        ''' Builds the single schema for this collection, named after the list interface's full name
        ''' and pointed at a database view rather than a table.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As API.Core.ISchema = New API.Core.Schema
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "GL AR Ppl Account View"
            Schema.TableName = "FGL_AR_PPL_ACCOUNT_VW"

            Schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.View

            ' OrganizationId is required, at most 8 characters, forced to uppercase and read-only;
            ' OrganizationUnitId below uses the same rules and the same ORG type reference.
            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdInfo)

            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the organization unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdInfo)

            ' Subsystem is limited to 4 characters and uppercased, and it uses the SUBSYSTEM_CODE
            ' type reference.
            Dim SubsystemInfo As New StringValuePropertyInfo
            With SubsystemInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(SubsystemInfo)

            ' The AR account allows up to 32 characters and, unlike the organization and subsystem
            ' fields, sets no capitalization rule.
            Dim ARAccountInfo As New StringValuePropertyInfo
            With ARAccountInfo
                .Name = "ARAccount"
                .ColumnName = "AR_ACCOUNT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "AR Account"
                .Description = "This value property displays the AR account."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 32
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ACCOUNT_NO"
            End With
            Schema.Add(ARAccountInfo)

            ' The descriptive AR columns are optional varchar fields capped at 8000 characters;
            ' the prepayment description, company number and class columns below follow the same
            ' pattern.
            Dim ARAccountDescriptionInfo As New StringValuePropertyInfo
            With ARAccountDescriptionInfo
                .Name = "ARAccountDescription"
                .ColumnName = "AR_ACCOUNT_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "AR Account Description"
                .Description = "This value property displays the AR account description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(ARAccountDescriptionInfo)

            Dim ARCompanyNumberInfo As New StringValuePropertyInfo
            With ARCompanyNumberInfo
                .Name = "ARCompanyNumber"
                .ColumnName = "AR_COMPANY_NUMBER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "AR Company Number"
                .Description = "This value property displays the AR company number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(ARCompanyNumberInfo)

            Dim ARAccountClassDescriptionInfo As New StringValuePropertyInfo
            With ARAccountClassDescriptionInfo
                .Name = "ARAccountClassDescription"
                .ColumnName = "AR_ACCOUNT_CLASS_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "AR Account Class Description"
                .Description = "This value property displays the AR account class description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(ARAccountClassDescriptionInfo)

            ' The prepayment account mirrors the AR account: it is required, 32 characters long
            ' and uses ACCOUNT_NO.
            Dim PplAccountInfo As New StringValuePropertyInfo
            With PplAccountInfo
                .Name = "PplAccount"
                .ColumnName = "PPL_ACCOUNT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Prepayment Account"
                .Description = "This value property displays the prepayment account."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 32
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ACCOUNT_NO"
            End With
            Schema.Add(PplAccountInfo)

            Dim PplAccountDescriptionInfo As New StringValuePropertyInfo
            With PplAccountDescriptionInfo
                .Name = "PplAccountDescription"
                .ColumnName = "PPL_ACCOUNT_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Prepayment Account Description"
                .Description = "This value property displays the prepayment account description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(PplAccountDescriptionInfo)

            Dim PplCompanyNumberInfo As New StringValuePropertyInfo
            With PplCompanyNumberInfo
                .Name = "PplCompanyNumber"
                .ColumnName = "PPL_COMPANY_NUMBER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Prepayment Company Number"
                .Description = "This value property displays the prepayment account number."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(PplCompanyNumberInfo)

            Dim PplAccountClassInfo As New StringValuePropertyInfo
            With PplAccountClassInfo
                .Name = "PplAccountClass"
                .ColumnName = "PPL_ACCOUNT_CLASS"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Prepayment Account Class"
                .Description = "This value property displays the prepayment account class."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(PplAccountClassInfo)

            Dim PplAccountClassDescriptionInfo As New StringValuePropertyInfo
            With PplAccountClassDescriptionInfo
                .Name = "PplAccountClassDescription"
                .ColumnName = "PPL_ACCOUNT_CLASS_DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Prepayment Account Class Description"
                .Description = "This value property displays the prepayment account class description."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(PplAccountClassDescriptionInfo)

            ' Purpose is optional and limited to 100 characters under the COMMENTS_SHORT type
            ' reference.
            Dim PurposeInfo As New StringValuePropertyInfo
            With PurposeInfo
                .Name = "Purpose"
                .ColumnName = "PURPOSE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Purpose"
                .Description = "This value property displays the purpose."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(PurposeInfo)

            ' ActiveFlag is the only Boolean property, and it defaults to True.
            Dim ActiveFlagInfo As New BooleanValuePropertyInfo
            With ActiveFlagInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active Flag"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(ActiveFlagInfo)

            ' AccountClassCode is the only code-typed property. It is held as Core.AppCode, and
            ' its two parameters carry the values ACCOUNT_CLASS for Type and FGL for Subsystem.
            Dim AccountClassCodeInfo As New Core.CodePropertyInfo
            With AccountClassCodeInfo
                .Name = "AccountClassCode"
                .ColumnName = "ACCOUNT_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(Core.AppCode)
                .Caption = "Account Class Code"
                .Description = "Account Class Code"
                ' Of the fifteen properties, AccountClassCode is one of six marked required, along
                ' with OrganizationId, OrganizationUnitId, Subsystem, ARAccount and PplAccount.
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New Core.CodeParameter("Type", "ACCOUNT_CLASS", False))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FGL", False))
            End With
            Schema.Add(AccountClassCodeInfo)

            ' The schema is registered only after all fifteen property infos have been added to
            ' it.
            Schemas.Add(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Looks for a public static PropertyDescriptors method on the item type and returns its
        ''' result. FlattenHierarchy lets the search find a static method declared on a base type as
        ''' well.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ContainerType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView))

            Dim PropertyDescriptorsMethodInfo As System.Reflection.MethodInfo = ContainerType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, falls back to the standard TypeDescriptor view
            ' of the item type's properties.
            If PropertyDescriptorsMethodInfo Is Nothing Then Return TypeDescriptor.GetProperties(ContainerType)
            ' Invokes the method with no target because it is static, and with no arguments; the
            ' result must be a PropertyDescriptorCollection, or DirectCast throws.
            Return DirectCast(PropertyDescriptorsMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
