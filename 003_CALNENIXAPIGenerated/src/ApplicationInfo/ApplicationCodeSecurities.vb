' Defines the collection type for application code security records: it holds items exposed as
' IApplicationCodeSecurity, loads them by filter, and describes their table layout to the base
' BusinessObjectCollection. InitializeClass sets the collection name and resolves the list and
' item types through App.GetAPITypeForInterface. InitializeSchema later uses the list interface
' set there to name the schema. Fill sets six key criteria and runs the base parameterless Fill.
' The items come back through Item, Add, AddNew and CreateNew, each cast to the item interface.
#Region " Option Statements "

Option Strict On
Option Explicit On
Option Infer Off

#End Region
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports System
Imports System.ComponentModel


#End Region
Namespace ApplicationInfo
    ''' <summary>
    ''' The collection object for the Application Code Security object.
    ''' </summary>
    <Serializable(), _
    ComponentModel.Bindable(True), _
    ComponentModel.Description("A collection of Application Code Security objects"), _
    ComponentModel.ListBindable(True)> _
    Public Class ApplicationCodeSecurities
        Inherits BusinessObjectCollection
        Implements IApplicationCodeSecurities


        ''' <summary>
        ''' Each constructor passes its arguments unchanged to the matching BusinessObjectCollection
        ''' constructor and adds no state of its own.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; it lets the Serializable collection be rebuilt from the
        ''' SerializationInfo it was saved to.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub


        ''' <summary>
        ''' Sets identity and type metadata. The list interface must be assigned before its API type
        ''' is resolved, and InitializeSchema reads it for the schema name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A name given through the (Name, ParentObject) constructor is kept; only an empty
            ' name is replaced by the default.
            If Me.Name.Length = 0 Then
                Name = "ApplicationCodeSecurities"
            End If

            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
            Me._ListInterface = GetType(IApplicationCodeSecurities)
            ' The concrete list and item types come from App's interface-to-type mapping rather
            ' than from this class, so whatever type App registers for IApplicationCodeSecurity is
            ' what the collection reports as its item type.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IApplicationCodeSecurity)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing; with three items, indexes 0 to
        ''' 2 return an item, while -1 and 3 return Nothing, so callers must check for Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationCodeSecurity Implements IApplicationCodeSecurities.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(Items(nIndex), IApplicationCodeSecurity)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads records matching all six key fields. The names added here match the schema
        ''' property names, and the order follows the key positions 1 to 6 set in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(Subsystem As String, Type As String, Code As String, OrganizationId As String, OrganizationUnitId As String, UserGroup As String) Implements IApplicationCodeSecurities.Fill
            ' The filter is reset before the six criteria are added, so this call's values are the
            ' ones the parameterless Fill runs with.
            Filter.Reset()
            Filter.Add("Subsystem", Subsystem)
            Filter.Add("Type", Type)
            Filter.Add("Code", Code)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("UserGroup", UserGroup)
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 read after the base Add; with two items already present, Count becomes
        ''' 3 and 2 is returned.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IApplicationCodeSecurity) As Integer Implements IApplicationCodeSecurities.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' The base AddNew result is cast to the item interface, so a base item that does not
        ''' implement it raises an InvalidCastException here.
        ''' </summary>
        Public Overloads Function AddNew() As IApplicationCodeSecurity Implements IApplicationCodeSecurities.AddNew
            Return CType(MyBase.AddNew(), IApplicationCodeSecurity)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it as new. AddNew, by contrast, returns
        ''' the base AddNew result without setting the flag.
        ''' </summary>
        Public Function CreateNew() As IApplicationCodeSecurity Implements IApplicationCodeSecurities.CreateNew
            Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
            newItem.IsNewObjectFlag = True
            ' DirectCast requires the created object to actually implement
            ' IApplicationCodeSecurity; it throws rather than converting.
            Return DirectCast(newItem, IApplicationCodeSecurity)
        End Function

        Public Overloads Sub Remove(ByVal Item As IApplicationCodeSecurity) Implements IApplicationCodeSecurities.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Describes the APP_CODE_SECURITY table: six required key columns, four audit columns and
        ''' a concurrency column, each mapped from a property name to a column name. The schema is
        ''' then registered in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim schema As ISchema = New Schema
            ' Relies on _ListInterface having been set by InitializeClass; the schema is named
            ' after the list interface's full name.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "Application Code Security"
            schema.TableName = "APP_CODE_SECURITY"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            '----------------------------------------------------------------
            Dim prop_Subsystem As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_Subsystem = New StringValuePropertyInfo
            With prop_Subsystem
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .IsRequired = True
                ' The key is made of Subsystem (1), Type (2), Code (3), OrganizationId (4),
                ' OrganizationUnitId (5) and UserGroup (6); the positions are spread across the
                ' property blocks, and Code is defined last.
                .KeyPosition = 1
                ' Subsystem holds at most 4 characters and is upper-cased by its capitalization
                ' rule, as are the other string columns here.
                .MaxLength = 4
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            schema.Add(prop_Subsystem)

            '----------------------------------------------------------------
            Dim prop_Type As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_Type = New StringValuePropertyInfo
            With prop_Type
                .Name = "Type"
                .ColumnName = "TYPE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Type"
                .Description = "This value property displays the type."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Type allows up to 24 characters, the longest key field apart from UserGroup's
                ' 30.
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "CODE_TYPE"
            End With
            schema.Add(prop_Type)

            '----------------------------------------------------------------
            Dim prop_OrganizationId As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_OrganizationId = New StringValuePropertyInfo
            With prop_OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Position 3 is skipped here because it belongs to the Code property defined at
                ' the end of this method.
                .KeyPosition = 4
                ' OrganizationId and OrganizationUnitId share the same 8-character limit and
                ' TypeRef.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "ORG"
            End With
            schema.Add(prop_OrganizationId)
            '----------------------------------------------------------------
            Dim prop_OrganizationUnitId As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_OrganizationUnitId = New StringValuePropertyInfo
            With prop_OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "ORG"
            End With
            schema.Add(prop_OrganizationUnitId)

            '----------------------------------------------------------------
            Dim prop_UserGroup As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_UserGroup = New StringValuePropertyInfo
            With prop_UserGroup
                .Name = "UserGroup"
                .ColumnName = "USER_GROUP"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "User Group"
                .Description = "This value property displays the user group."
                .IsValueType = True
                .IsRequired = True
                ' UserGroup closes the key at position 6 and allows up to 30 characters.
                .KeyPosition = 6
                .MaxLength = 30
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "GROUP_CODE"
            End With
            schema.Add(prop_UserGroup)

            '----------------------------------------------------------------
            Dim prop_AddedBy As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_AddedBy = New StringValuePropertyInfo
            ' The audit fields carry no KeyPosition, so they are not part of the key. AddedBy and
            ' AddedOn are required; ChangedBy and ChangedOn are not.
            With prop_AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "USER_ID"
            End With
            schema.Add(prop_AddedBy)

            '----------------------------------------------------------------
            Dim prop_AddedOn As DateValuePropertyInfo
            '----------------------------------------------------------------
            prop_AddedOn = New DateValuePropertyInfo
            With prop_AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True

                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "datetime"
            End With
            schema.Add(prop_AddedOn)

            '----------------------------------------------------------------
            Dim prop_ChangedBy As StringValuePropertyInfo
            '----------------------------------------------------------------
            prop_ChangedBy = New StringValuePropertyInfo
            ' ChangedBy omits IsRequired, unlike AddedBy, so a record that has never been modified
            ' can leave it empty.
            With prop_ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.All_Uppercase
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "USER_ID"
            End With
            schema.Add(prop_ChangedBy)

            '----------------------------------------------------------------
            Dim prop_ChangedOn As DateValuePropertyInfo
            '----------------------------------------------------------------
            prop_ChangedOn = New DateValuePropertyInfo
            ' ChangedOn is also not marked required, matching ChangedBy.
            With prop_ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "datetime"
            End With
            schema.Add(prop_ChangedOn)

            '----------------------------------------------------------------
            Dim prop_ConcurrencyId As LongValuePropertyInfo
            '----------------------------------------------------------------
            prop_ConcurrencyId = New LongValuePropertyInfo
            ' ConcurrencyId is a required Long that defaults to 0 and is bounded to plus or minus
            ' 999,999,999,999, twelve nines on each side.
            With prop_ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True

                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Pubic
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(prop_ConcurrencyId)

            '----------------------------------------------------------------
            Dim prop_Code As CodePropertyInfo
            '----------------------------------------------------------------
            prop_Code = New CodePropertyInfo
            ' Code is the only property of PropertyTypeEnum.Code; its declared type is AppCode
            ' rather than String, while the item exposes it as ICode.
            With prop_Code
                .Name = "Code"
                .ColumnName = "CODE"
                .IsValueType = True

                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Code"
                .Description = "This code property displays the application security code."
                .KeyPosition = 3
                .IsRequired = True
                .AccessModifier = AccessModifiers.Pubic
                ' Adds one CodeParameter built from "Type", "CODE" and False to this property's
                ' Parameters.
                .Parameters.Add(New CodeParameter("Type", "CODE", False))
            End With
            schema.Add(prop_Code)

            ' The schema takes effect only once it is added to Schemas; properties defined above
            ' but never added would be ignored.
            Me.Schemas.Add(schema)

        End Sub


        ''' <summary>
        ''' Shared so it can be called without an instance. It asks the resolved item type for its
        ''' own descriptors and falls back to plain reflection.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim apiType As Type = App.GetAPITypeForInterface(GetType(IApplicationCodeSecurity))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' of the item type be found as well.
            Dim pdMethod As Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If pdMethod Is Nothing Then
                ' With no such method, TypeDescriptor returns all properties of the item type,
                ' unfiltered and unsorted.
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' A static method is invoked with no target and no arguments; its result is cast
                ' to PropertyDescriptorCollection.
                Return CType(pdMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function
    End Class
End Namespace
