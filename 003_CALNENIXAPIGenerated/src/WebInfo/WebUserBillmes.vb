' Holds a list of WebUserBillme objects and defines how they map to the WEB_USER_BILLME table.
' InitializeClass sets the collection name and resolves the list and item types from their
' interfaces through App. InitializeSchema then builds one schema whose entries give each column's
' name, key position, length, range, defaults and read-only rules. InitializeSchema reads
' _ListInterface, so it depends on InitializeClass having run first. The keyed Fill overload turns
' four key values into filter entries before loading, and the typed Item, Add, AddNew, CreateNew
' and Remove members wrap the base collection with IWebUserBillme casts.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Shared


Namespace WebInfo

    <Serializable(),
     ListBindable(True),
     Bindable(True),
     [Description]("A collection of Web User Billme objects")>
 Public Class WebUserBillmes
         Inherits BusinessObjectCollection
         Implements IWebUserBillmes


#Region "Constructors/Initializers"


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates a collection with a given name, attached to a parent business object.
        ''' InitializeClass keeps a supplied name and uses WebUserBillmes only when the name is
        ''' empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()

            ' A name already given through a constructor is kept; only an empty name receives the
            ' default.
            If Name.Length = 0 Then Name = "WebUserBillmes"
            CALNENIXNamespace = NamespaceEnum.WebInfo

            _ListInterface = GetType(IWebUserBillmes)
            ' _ListType and _ItemType hold whatever types App maps the interfaces to, instead of
            ' naming WebUserBillmes and WebUserBillme directly.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IWebUserBillme)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Overridden Framework Members"

        ''' <summary>
        ''' Shadows the base indexer with a typed one. An out-of-range index returns Nothing instead
        ''' of raising an error, so with 3 items, index 3 and index -1 both yield Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IWebUserBillme Implements IWebUserBillmes.Item
            Get

                If nIndex >= 0 And nIndex < Items.Count Then

                    Return DirectCast(MyBase.Item(nIndex), IWebUserBillme)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one customer in one organization unit. It replaces the filter with
        ''' the four key columns, which are key positions 1 to 4 in the schema, and then calls the
        ''' parameterless Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            ' Clears earlier criteria so that a second call does not combine its values with those
            ' of an earlier one.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Filter values are passed as strings, so the integer is converted; for example,
            ' SubCustomerId 0 becomes "0".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Fill()
        End Sub

#Region "Public stub Collection Methods"

        ''' <summary>
        ''' Returns Count - 1 as the new index, which assumes the base Add appended the item at the
        ''' end. With 2 items before the call, the result is 2.
        ''' </summary>
        Public Function Add(ByVal Item As IWebUserBillme) As Integer Implements IWebUserBillmes.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As IWebUserBillme Implements IWebUserBillmes.AddNew
            Return DirectCast(MyBase.AddNew(), IWebUserBillme)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this builds the object through BaseCreateNew and marks it new by setting
        ''' IsNewObjectFlag before returning it.
        ''' </summary>
        Public Shadows Function CreateNew() As IWebUserBillme Implements IWebUserBillmes.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, IWebUserBillme)
        End Function

        Public Sub Remove(ByVal Item As IWebUserBillme) Implements IWebUserBillmes.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#End Region

#Region "Schema Definition"

        ''' <summary>
        ''' Builds this collection's only schema: the table name, the item caption and one property
        ''' entry per column, after which it registers the schema in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim objParentSchema As ISchema
            Dim objPropInfo As ValuePropertyInfo

            objParentSchema = New Schema
            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass.
            objParentSchema.Name = _ListInterface.FullName
            objParentSchema.ItemCaption = "Web User Billme"
            objParentSchema.TableName = "WEB_USER_BILLME"
            objParentSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' UserId is not part of the key. It is capped at 100 characters and must match the
            ' validation pattern, which asks for text, an @ sign and word characters.
            objPropInfo = New StringValuePropertyInfo With
                {
                    .Name = "UserId",
                    .ColumnName = "USER_ID",
                    .Caption = "User Id",
                    .Description = "User Id",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .MaxLength = 100,
                    .ValidationExpression = "^.+@\w+.\w+",
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "EMAIL_ADDRESS"
                }
            objParentSchema.Add(objPropInfo)

            ' KeyPosition 1 to 4 on OrganizationId, OrganizationUnitId, MasterCustomerId and
            ' SubCustomerId forms the composite key that the keyed Fill filters on. Each is
            ' required, and the string parts are uppercased.
            objPropInfo = New StringValuePropertyInfo With
                {
                    .Name = "OrganizationId",
                    .ColumnName = "ORG_ID",
                    .Caption = "Organization Id",
                    .Description = "Organization Id",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 1,
                    .MaxLength = 8,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "ORG"
                }
            objParentSchema.Add(objPropInfo)

            objPropInfo = New StringValuePropertyInfo With
                {
                    .Name = "OrganizationUnitId",
                    .ColumnName = "ORG_UNIT_ID",
                    .Caption = "Organization Unit Id",
                    .Description = "Organization Unit Id",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 2,
                    .MaxLength = 8,
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "ORG"
                }
            objParentSchema.Add(objPropInfo)

            ' Its maximum length comes from the CustomerIDLength runtime parameter, read when the
            ' schema is built. The padding settings ask for left padding with the character 0 and
            ' no prefix.
            objPropInfo = New StringValuePropertyInfo With
                {
                    .Name = "MasterCustomerId",
                    .ColumnName = "MASTER_CUSTOMER_ID",
                    .Caption = "Master Customer Id",
                    .Description = "Master Customer Id",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 3,
                    .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
                    .Capitalization = CapitalizationRuleEnum.Uppercase,
                    .PaddingDirection = StringPaddingDirectionEnum.Left,
                    .PaddingCharacter = "0"c,
                    .PaddingPrefix = "",
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CUSTOMER_ID"
                }
            objParentSchema.Add(objPropInfo)

            ' The range -999 to 999 allows negative values as well as positive ones.
            objPropInfo = New IntegerValuePropertyInfo With
                {
                    .Name = "SubCustomerId",
                    .ColumnName = "SUB_CUSTOMER_ID",
                    .Caption = "Sub Customer Id",
                    .Description = "Sub Customer Id",
                    .Type = GetType(Integer),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 4,
                    .MinValue = -999,
                    .MaxValue = 999,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "SUB_SEQUENCE"
                }
            objParentSchema.Add(objPropInfo)

            objPropInfo = New BooleanValuePropertyInfo With
                {
                    .Name = "AllowBillmeFlag",
                    .Caption = "Allow Bill-Me",
                    .Description = "Allow Billme Flag",
                    .ColumnName = "ALLOW_BILLME_FLAG",
                    .Type = GetType(Boolean),
                    .PropertyType = PropertyTypeEnum.DataProperty,
                    .IsValueType = True,
                    .DefaultValue = False,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "YES_NO"
                }
            ' The flag is marked read-only for both insert and update, and its default is False.
            objPropInfo.IsReadOnly.OnInsert = True
            objPropInfo.IsReadOnly.OnUpdate = True
            objParentSchema.Add(objPropInfo)

            ' AddedBy is required, uppercased, limited to 20 characters and defaults to the
            ' literal text user_name.
            objPropInfo = New StringValuePropertyInfo With
            {
                .Name = "AddedBy",
                .ColumnName = "ADDOPER",
                .Caption = "Added By",
                .Description = "Added By",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = "user_name",
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.Uppercase,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "USER_ID"
            }
            objParentSchema.Add(objPropInfo)

            ' The default is the server date with the time part dropped. It is evaluated once,
            ' when this method runs, not separately for each new record.
            objPropInfo = New DateValuePropertyInfo With
            {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Caption = "Added On",
                .Description = "Added On",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = App.ServerDateTime.Date,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "datetime"
            }
            objParentSchema.Add(objPropInfo)

            objPropInfo = New StringValuePropertyInfo With
            {
                .Name = "ChangedBy",
                .ColumnName = "MODOPER",
                .Caption = "Changed By",
                .Description = "Changed By",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .IsValueType = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.Uppercase,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "USER_ID"
            }
            objParentSchema.Add(objPropInfo)

            objPropInfo = New DateValuePropertyInfo With
            {
                .Name = "ChangedOn",
                .ColumnName = "MODDATE",
                .Caption = "Changed On",
                .Description = "Changed On",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .IsValueType = True,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "datetime"
            }
            objParentSchema.Add(objPropInfo)

            ' The default of 0 and the range of plus or minus 999999999999 bound ConcurrencyId.
            objPropInfo = New LongValuePropertyInfo With
            {
                .Name = "ConcurrencyId",
                .ColumnName = "CONCURRENCY_ID",
                .Caption = "Concurrency Id",
                .Description = "Concurrency Id",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = -999999999999,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "CONCURRENCY_ID"
            }
            objParentSchema.Add(objPropInfo)

            ' Declared as a code property of type AppCode rather than a plain value. It is added
            ' last, although the item's PropertyDescriptors lists it seventh, because binding
            ' order comes from that sort and not from schema order.
            objPropInfo = New CodePropertyInfo With
            {
                .Name = "BillmeOverrideCode",
                .ColumnName = "BILLME_OVERRIDE_CODE",
                .IsValueType = True,
                .PropertyType = PropertyTypeEnum.CodeProperty,
                .Type = GetType(AppCode),
                .Caption = "Override",
                .Description = "Billme Override Code",
                .IsRequired = True,
                .AccessModifier = AccessModifiers.Public
            }
            ' The cast reaches CodePropertyInfo members because objPropInfo is declared as
            ' ValuePropertyInfo; it adds a Type parameter with the value BILLME_OVERRIDE.
            DirectCast(objPropInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "BILLME_OVERRIDE", False))
            ' The default is the code text NONE.
            objPropInfo.DefaultValue = "NONE"
            objParentSchema.Add(objPropInfo)

            ' The schema is added to Schemas only after every property entry is in place.
            Schemas.Add(objParentSchema)

        End Sub

#End Region

#Region "Generated Generic Factory Method"

        ''' <summary>
        ''' Uses the item type's own static PropertyDescriptors when it has one, so the collection
        ''' reports the same ordered, bindable columns as WebUserBillme.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim objType As Type = App.GetAPITypeForInterface(GetType(IWebUserBillme))
            ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors that
            ' the mapped type inherits.
            Dim oMethodInfo = objType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

            ' Without such a method, the fallback returns the properties TypeDescriptor finds,
            ' without the Bindable filter or the fixed order.
            If oMethodInfo Is Nothing Then
                'Default to generic TypeDescriptor method
                Return TypeDescriptor.GetProperties(objType)
            Else
                ' Invoked with no target and no arguments, which matches a shared, parameterless
                ' method; the result is cast back to PropertyDescriptorCollection.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
