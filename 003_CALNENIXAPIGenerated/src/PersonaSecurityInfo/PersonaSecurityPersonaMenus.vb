' Holds a typed list of persona menu records and describes how each record maps onto the
' PSM_PERSONA_MENU table. InitializeClass resolves the concrete list and item classes from their
' interfaces through Global.App. InitializeSchema lists each property's column, type, limits and
' key position. The criteria Fill loads rows by writing the four key values into the inherited
' Filter and then calling the base Fill. The typed Add, AddNew, CreateNew, Remove and Item members
' cast between IPersonaSecurityPersonaMenu and Core.IBusinessObject around the base collection,
' and the shared PropertyDescriptors reports the properties of the item class.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
    '''<summary>
    ''' A collection of Persona Security Persona Menu objects
    '''</summary>
    <Serializable(), Bindable(True),
    Description("A collection of Persona Security Persona Menu objects"), ListBindable(True)>
    Public Class PersonaSecurityPersonaMenus
        Inherits Core.BusinessObjectCollection
        Implements IPersonaSecurityPersonaMenus

        ''' <summary>
        ''' The property names the items read and write their values by.
        ''' </summary>
        Public Const ActiveFlagProperty As String = "ActiveFlag"
        ''' <summary>
        ''' Each of these strings equals a .Name given to a property in InitializeSchema, so
        ''' renaming a property means changing both places; CommandName, CommandType and
        ''' CommandScheme are defined in the schema but have no constant here.
        ''' </summary>
        Public Const DisplayOrderProperty As String = "DisplayOrder"
        Public Const MenuCaptionProperty As String = "MenuCaption"
        Public Const ImageNameProperty As String = "ImageName"
        Public Const CommandProperty As String = "Command"
        Public Const AddedByProperty As String = "AddedBy"
        Public Const AddedOnProperty As String = "AddedOn"
        Public Const ChangedByProperty As String = "ChangedBy"
        Public Const ChangedOnProperty As String = "ChangedOn"
        Public Const ConcurrencyIdProperty As String = "ConcurrencyId"
        Public Const MenuIdProperty As String = "MenuId"
        Public Const ParentMenuIdProperty As String = "ParentMenuId"
        Public Const AccessPointCodeProperty As String = "AccessPointCode"
        Public Const ToolTipProperty As String = "ToolTip"
        Public Const OrganizationUnitIdProperty As String = "OrganizationUnitId"
        Public Const OrganizationIdProperty As String = "OrganizationId"
        Public Const PersonaCodeProperty As String = "PersonaCode"

        ''' <summary>
        ''' Leaves all setup to the base constructor; InitializeClass then supplies the default name
        ''' if none was set.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit straight to the base, which stores any
        ''' scoping it applies.
        ''' </summary>
        Public Sub New(ByVal OrgId As System.String, ByVal OrgUnitId As System.String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection hangs off a parent business object under a given name;
        ''' InitializeClass replaces the name only if it is still empty when it runs.
        ''' </summary>
        Public Sub New(ByVal Name As System.String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for the Serializable attribute; it hands the stored state to
        ''' the base so a serialized collection can be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name given through the named constructor is
            ' kept.
            If Name.Length = 0 Then
                Name = "PersonaSecurityPersonaMenus"
            End If
            ' Tags the collection with its API namespace so the rest of the framework can tell
            ' which area it belongs to.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            Me._ListInterface = GetType(IPersonaSecurityPersonaMenus)
            ' The concrete list type comes from the application's interface-to-type mapping rather
            ' than from this class, so a registered replacement class is used if one is mapped.
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IPersonaSecurityPersonaMenu)
            ' The item type is resolved the same way; every item the collection hands out is cast
            ' to IPersonaSecurityPersonaMenu, so the mapped type must implement it.
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        '''<summary>
        ''' Implementation of the Item property
        '''</summary>
        '''<returns>CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenu</returns>
        Default Overloads ReadOnly Property Item(ByVal nIndex As System.Int32) As IPersonaSecurityPersonaMenu Implements IPersonaSecurityPersonaMenus.Item
            Get
                ' Out-of-range indexes return Nothing instead of raising an error: with 3 items,
                ' indexes 0 to 2 return items while 3 or -1 return Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The stored item is a Core.IBusinessObject; under Option Strict the cast to
                    ' the menu interface throws if the stored object does not implement it.
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityPersonaMenu)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        '''<summary>
        ''' Fills the collection based on criteria
        '''</summary>
        Public Overridable Overloads Sub Fill(ByVal PersonaCode As System.String, ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal MenuId As System.Int64) Implements IPersonaSecurityPersonaMenus.Fill
            ' Clears any earlier criteria first so that repeated calls do not stack filters from a
            ' previous Fill.
            Filter.Reset()
            ' The filter keys are the same property names as the MenuIdProperty and related
            ' constants, and together they cover all four key columns; for example Fill("ADMIN",
            ' "ORG1", "UNIT1", 42) sets MenuId to "42" because CStr turns the Int64 into its digit
            ' string.
            Filter.Add("MenuId", CStr(MenuId))
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("PersonaCode", PersonaCode)
            ' Calls the parameterless base Fill, which runs with the filter that was just built.
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1, which assumes the base Add appends the item at the end;
        ''' with 2 items present, adding one makes Count 3 and the method returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IPersonaSecurityPersonaMenu) As Int32 Implements IPersonaSecurityPersonaMenus.Add
            MyBase.Add(CType(Item, Core.IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Wraps the base AddNew and only casts its result to the menu interface.
        ''' </summary>
        Public Function AddNew() As IPersonaSecurityPersonaMenu Implements IPersonaSecurityPersonaMenus.AddNew
            Return CType(MyBase.AddNew(), IPersonaSecurityPersonaMenu)
        End Function

        Public Overloads Function CreateNew() As IPersonaSecurityPersonaMenu Implements IPersonaSecurityPersonaMenus.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and then sets the new-object flag
            ' itself before returning the item.
            Dim bo As Core.IBusinessObject = MyBase.BaseCreateNew()
            bo.IsNewObjectFlag = True
            Return CType(bo, IPersonaSecurityPersonaMenu)
        End Function

        ''' <summary>
        ''' Casts back to the base business-object type so that the base Remove is the one that
        ''' runs.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IPersonaSecurityPersonaMenu) Implements IPersonaSecurityPersonaMenus.Remove
            MyBase.Remove(CType(Item, Core.IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds the single schema for this list, one property-info entry per property, and
        ''' registers it only after every entry has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As Core.ISchema
            schema = New Core.Schema
            ' The schema is named after the full name of the list interface, not after the table.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Persona Security Persona Menu"
            ' Rows map to this table, which is accessed as a table and not a view or procedure.
            schema.TableName = "PSM_PERSONA_MENU"
            schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' The schema object also serves as its own property list, so adding to li fills the
            ' schema directly.
            Dim li As Core.IPropertyInfoList = CType(schema, Core.IPropertyInfoList)

            Dim dpi3 As New Core.BooleanValuePropertyInfo
            With dpi3
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Is Active?"
                .Description = "This value property displays whether the user is active."
                .IsValueType = True
                ' A new record starts out active unless a value is given.
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            li.Add(dpi3)

            Dim dpi8 As New Core.IntegerValuePropertyInfo
            With dpi8
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Display Order"
                .Description = "This value property displays the order the records will display"
                .IsValueType = True
                ' Display order is required, defaults to 1 and is limited to 1 through 999, so 0
                ' or 1000 falls outside the range.
                .IsRequired = True
                .DefaultValue = 1
                .MinValue = 1
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"
            End With
            li.Add(dpi8)

            Dim dpi9 As New Core.StringValuePropertyInfo
            With dpi9
                .Name = "MenuCaption"
                .ColumnName = "MENU_CAPTION"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Menu Caption"
                .Description = "This value property displays the menu caption."
                .IsValueType = True
                .IsRequired = True
                ' Captions hold at most 50 characters, while the image name holds 200, the command
                ' 2000 and the tooltip 255.
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            li.Add(dpi9)

            Dim dpi10 As New Core.StringValuePropertyInfo
            With dpi10
                .Name = "ImageName"
                .ColumnName = "IMAGE_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Image Name"
                .Description = "This value property displays the name of the image."
                .IsValueType = True
                .MaxLength = 200
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "FILE_PATH"
            End With
            li.Add(dpi10)

            Dim dpi11 As New Core.StringValuePropertyInfo
            With dpi11
                .Name = "Command"
                .ColumnName = "COMMAND"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Command"
                .Description = "This value property displays the command."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "SQLSTATEMENT"
            End With
            li.Add(dpi11)

            Dim dpi13 As New Core.StringValuePropertyInfo
            With dpi13
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Added-by values are set to be stored in uppercase, as are changed-by and both
                ' organization identifiers.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            li.Add(dpi13)

            Dim dpi14 As New Core.DateValuePropertyInfo
            With dpi14
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            li.Add(dpi14)

            Dim dpi15 As New Core.StringValuePropertyInfo
            With dpi15
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            li.Add(dpi15)

            Dim dpi16 As New Core.DateValuePropertyInfo
            With dpi16
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "datetime"
            End With
            li.Add(dpi16)

            Dim dpi17 As New Core.LongValuePropertyInfo
            With dpi17
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The concurrency value may range over 12 digits on either side of zero, from
                ' -999999999999 through 999999999999.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            li.Add(dpi17)

            Dim dpi18 As New Core.LongValuePropertyInfo
            With dpi18
                .Name = "MenuId"
                .ColumnName = "MENU_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Menu Code"
                .Description = "This value property displays the menu ID."
                .IsValueType = True
                .IsRequired = True
                ' MenuId is the fourth and last part of the key and cannot be changed once the
                ' record is saved, which holds for all four key columns.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 4
                ' Both the default and the lower bound are 1, so a menu id of 0 falls outside the
                ' range.
                .DefaultValue = 1
                .MinValue = 1
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            li.Add(dpi18)

            Dim dpi19 As New Core.LongValuePropertyInfo
            With dpi19
                .Name = "ParentMenuId"
                .ColumnName = "PARENT_MENU_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Parent Menu"
                .Description = "This value property displays the parent menu ID."
                .IsValueType = True
                ' The parent menu id differs from MenuId in that 0 is both its default and its
                ' lowest permitted value, and it is not part of the key.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            li.Add(dpi19)

            Dim dpi20 As New Core.StringValuePropertyInfo
            With dpi20
                .Name = "AccessPointCode"
                .ColumnName = "ACCESSPOINT_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Access Point"
                .Description = "This value property displays the access-point code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                ' The access-point code allows up to 24 characters and is optional, since
                ' IsRequired is not set.
                .TypeRef = "varchar"
            End With
            li.Add(dpi20)

            Dim dpi21 As New Core.StringValuePropertyInfo
            With dpi21
                .Name = "ToolTip"
                .ColumnName = "TOOLTIP_TEXT"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Tool Tip"
                .Description = "This value property displays the tip for the selected tool."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "LONG_DESCRIPTION"
            End With
            li.Add(dpi21)

            Dim dpi22 As New Core.StringValuePropertyInfo
            With dpi22
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Organization unit is key position 3.
                .KeyPosition = 3
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            li.Add(dpi22)

            Dim dpi23 As New Core.StringValuePropertyInfo
            With dpi23
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Organization is key position 2.
                .KeyPosition = 2
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "ORG"
            End With
            li.Add(dpi23)

            Dim dpi24 As New Core.StringValuePropertyInfo
            With dpi24
                .Name = "PersonaCode"
                .ColumnName = "PERSONA_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Persona Code"
                .Description = "This value property displays the persona code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Persona code is key position 1, so the full key order is PersonaCode,
                ' OrganizationId, OrganizationUnitId, MenuId, the same four values the criteria
                ' Fill filters on; unlike the organization fields, no capitalization rule is set
                ' here.
                .KeyPosition = 1
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "varchar"
            End With
            li.Add(dpi24)

            Dim dpi4 As New Core.StringValuePropertyInfo
            With dpi4
                ' This entry and the two after it get no ColumnName, MaxLength or TypeRef, unlike
                ' every property above them.
                .Name = "CommandName"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Command Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            li.Add(dpi4)

            Dim dpi6 As New Core.StringValuePropertyInfo
            With dpi6
                .Name = "CommandType"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Command Type"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            li.Add(dpi6)

            Dim dpi7 As New Core.StringValuePropertyInfo
            With dpi7
                .Name = "CommandScheme"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.DatabasePersisted
                .Caption = "Command Scheme"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            li.Add(dpi7)

            ' The schema is added to the collection's Schemas only after all its properties are in
            ' place.
            Me.Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Returns the properties assigned to the Business Object
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Works on the item type rather than this list type, so the descriptors describe one
            ' persona menu record.
            Dim t As System.Type
            Dim m As System.Reflection.MethodInfo
            t = Global.App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaMenu))
            ' Searches for a public static PropertyDescriptors method on the mapped item type,
            ' including one it inherits, because FlattenHierarchy makes inherited static members
            ' visible.
            m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' If the item type has no such method, the descriptors come from standard
                ' component-model reflection over that type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The method found is static and takes no arguments, so it is invoked with no
                ' target and no parameters, and its result is cast to the descriptor collection.
                Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
