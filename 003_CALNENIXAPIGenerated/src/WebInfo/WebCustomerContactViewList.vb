' Holds a strongly typed list of customer contact view records on top of BusinessObjectCollection,
' and describes the database view those records are read from. InitializeClass sets the list's
' name and namespace, and looks up the concrete list and item types from their interfaces.
' InitializeSchema uses those fields to build a schema for WEB_CUSTOMER_VW, keyed on
' MasterCustomerId and SubCustomerId. Fill(MasterCustomerId, SubCustomerId) loads rows by writing
' both key values into the shared Filter and then running the parameterless Fill. The typed item,
' add and remove members only cast between the item interface and IBusinessObject and hand the
' work to the base collection.
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.EnumExtensions
Imports CALNENIX.API.Extensions
Imports System.Runtime.Serialization

Namespace WebInfo

  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below so the list can be serialized,
  ''' and ListBindable and Bindable let data-binding components treat it as a bindable list.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("A collection of Web Customer Contact View objects")> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class WebCustomerContactViewList
    Inherits BusinessObjectCollection
    Implements API.WebInfo.IWebCustomerContactViewList

#Region "Declarations"

    ''' <summary>
    ''' Does no work of its own, so all setup comes from the base class's parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base, which keeps
    ''' them; this class never reads them itself.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Lets the list be created under a name and attached to a parent business object, with the
    ''' base storing both.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor. It forwards the SerializationInfo and StreamingContext
    ''' unchanged, so any state restored comes from the base, not from this class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the identity and type information that the rest of the class relies on.
    ''' InitializeSchema reads _ListInterface, so that field must be set before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' The default name is applied only when Name is empty, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Name.Length = 0 Then Name = "WebCustomerContactViewList"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo

      ' Set our type information (list, item, interface)
      Me._ListInterface = GetType(API.WebInfo.IWebCustomerContactViewList)
      ' The concrete list type is found at runtime from the interface through
      ' App.GetAPITypeForInterface rather than named here, so whatever class App maps to the
      ' interface is used. If the lookup returns Nothing, CType leaves the field as Nothing.
      Me._ListType = CType(App.GetAPITypeForInterface(Me._ListInterface), Type) 'Global.System.Type
      Me._ItemInterface = GetType(API.WebInfo.IWebCustomerContactView)
      ' The item type is resolved the same way; PropertyDescriptors below repeats this lookup on
      ' its own because it is Shared and cannot read these instance fields.
      Me._ItemType = CType(App.GetAPITypeForInterface(Me._ItemInterface), Type) 'Global.System.Type

    End Sub


#End Region

#Region "IList Members"

    ''' <summary>
    ''' Typed indexer over the base items. An index outside 0 to Count-1 returns Nothing instead of
    ''' throwing: with three items, Item(2) returns the last record while Item(3) and Item(-1) both
    ''' return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebCustomerContactView _
                           Implements API.WebInfo.IWebCustomerContactViewList.Item
      Get
        ' And does not short-circuit, so both comparisons always run; they are plain integer
        ' tests, so this has no side effect.
        If (nIndex >= 0) And (nIndex < (Me.Items.Count)) Then
          Return CType(MyBase.Item(nIndex), API.WebInfo.IWebCustomerContactView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the records for one customer by its two key parts, the same pair that InitializeSchema
    ''' marks as KeyPosition 1 and 2.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer)

      ' Clears any criteria left in the shared Filter by an earlier call, so only this customer's
      ' two values restrict the load.
      Me.Filter.Reset()
      Me.Filter.Add("MasterCustomerId", MasterCustomerId)
      ' The Filter stores its values as strings, so the integer is turned into text with CStr; a
      ' SubCustomerId of 0 becomes "0" and -5 becomes "-5".
      Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
      ' Runs the parameterless Fill, which loads rows using the criteria just placed in the
      ' Filter.
      Me.Fill()

    End Sub

#End Region

#Region "ICollection Type Members"

    ''' <summary>
    ''' Adds through the base collection and then returns Count - 1 as the new item's index. This
    ''' assumes the base adds the item at the end: a list of two items returns 2 after the add.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.WebInfo.IWebCustomerContactView) As Integer _
                          Implements API.WebInfo.IWebCustomerContactViewList.Add

      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Lets the base create and add the new item, then casts the result back to the item interface
    ''' for the caller.
    ''' </summary>
    Public Overloads Function AddNew() As API.WebInfo.IWebCustomerContactView _
                           Implements API.WebInfo.IWebCustomerContactViewList.AddNew
      Return CType(MyBase.AddNew(), API.WebInfo.IWebCustomerContactView)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it as new before handing it back.
    ''' </summary>
    Public Function CreateNew() As API.WebInfo.IWebCustomerContactView _
                    Implements API.WebInfo.IWebCustomerContactViewList.CreateNew

      Dim bo As IBusinessObject = MyBase.BaseCreateNew
      ' IsNewObjectFlag is set here, on the instance that BaseCreateNew returns, so the object is
      ' flagged as new.
      bo.IsNewObjectFlag = True
      Return CType(bo, API.WebInfo.IWebCustomerContactView)

    End Function

    ''' <summary>
    ''' Casts the item to IBusinessObject so the base Remove runs; this method adds no check of its
    ''' own.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.WebInfo.IWebCustomerContactView) _
                         Implements API.WebInfo.IWebCustomerContactViewList.Remove

      MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

#End Region

    ''' <summary>
    ''' Builds the one schema for this list, mapping each item property to a column of the
    ''' WEB_CUSTOMER_VW view, and registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' The schema is named after the list interface's full name, so _ListInterface must already
      ' be set by InitializeClass. DatabaseObjectType marks the source as a view rather than a
      ' table.
      Dim schema As ISchema = New Core.Schema() With {
        .Name = Me._ListInterface.FullName,
        .ItemCaption = "Web Customer Contact View",
        .TableName = "WEB_CUSTOMER_VW",
        .DatabaseObjectType = DatabaseObjectTypeEnum.View
      }

      With schema

        ' First key column. Its maximum length is read at runtime from CustomerIDLength instead of
        ' being fixed, and it is set for left padding with the character "0" and no
        ' capitalization.
        .Add(New StringValuePropertyInfo With {
          .Name = "MasterCustomerId",
          .ColumnName = "MASTER_CUSTOMER_ID",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Master Customer Id",
          .Description = "Master Customer Id",
          .IsValueType = True,
          .IsRequired = True,
          .KeyPosition = 1,
          .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
          .Capitalization = Enumerations.CapitalizationRuleEnum.NoCapitalization,
          .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left,
          .PaddingCharacter = "0"c,
          .PaddingPrefix = "",
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "CUSTOMER_ID"
        })

        ' Second key column, limited to values from -999 to 999; together with MasterCustomerId it
        ' forms the two-part key that Fill filters on.
        .Add(New IntegerValuePropertyInfo With {
          .Name = "SubCustomerId",
          .ColumnName = "SUB_CUSTOMER_ID",
          .Type = GetType(Global.System.Int32),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Sub Customer Id",
          .Description = "Sub Customer Id",
          .IsValueType = True,
          .IsRequired = True,
          .KeyPosition = 2,
          .MinValue = -999,
          .MaxValue = 999,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "SUB_SEQUENCE"
        })

        ' Columns with TypeRef "varchar" and no tighter limit use a MaxLength of 8000, and, unlike
        ' the key columns, they are not marked required.
        .Add(New StringValuePropertyInfo With {
          .Name = "CustomerOrganizationId",
          .ColumnName = "CUS_ORG_ID",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Customer Organization Id",
          .Description = "Customer Organization Id",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "CustomerOrganizationUnitId",
          .ColumnName = "CUS_ORG_UNIT_ID",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Customer Organization Unit Id",
          .Description = "Customer Organization Unit Id",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        ' LabelName is the only required column apart from the two key columns, and it is capped
        ' at 80 characters.
        .Add(New StringValuePropertyInfo With {
          .Name = "LabelName",
          .ColumnName = "LABEL_NAME",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Label Name",
          .Description = "Label Name",
          .IsValueType = True,
          .IsRequired = True,
          .MaxLength = 80,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "NamePrefix",
          .ColumnName = "NAME_PREFIX",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Name Prefix",
          .Description = "Name Prefix",
          .IsValueType = True,
          .MaxLength = 20,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "FirstName",
          .ColumnName = "FIRST_NAME",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "First Name",
          .Description = "First Name",
          .IsValueType = True,
          .MaxLength = 40,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "MiddleName",
          .ColumnName = "MIDDLE_NAME",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Middle Name",
          .Description = "Middle Name",
          .IsValueType = True,
          .MaxLength = 40,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        ' LastName is the only column set to SmartCapitalization; the other name parts keep their
        ' text as given.
        .Add(New StringValuePropertyInfo With {
          .Name = "LastName",
          .ColumnName = "LAST_NAME",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Last Name",
          .Description = "Last Name",
          .IsValueType = True,
          .MaxLength = 60,
          .Capitalization = Enumerations.CapitalizationRuleEnum.SmartCapitalization,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "LAST_NAME"
        })

        ' LastFirstName takes its type from the FULL_NAME type reference instead of plain varchar,
        ' with an 80 character limit.
        .Add(New StringValuePropertyInfo With {
          .Name = "LastFirstName",
          .ColumnName = "LAST_FIRST_NAME",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Last First Name",
          .Description = "Last First Name",
          .IsValueType = True,
          .MaxLength = 80,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "FULL_NAME"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "NameSuffix",
          .ColumnName = "NAME_SUFFIX",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Name Suffix",
          .Description = "Name Suffix",
          .IsValueType = True,
          .MaxLength = 20,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryAddress",
          .ColumnName = "PRIMARY_ADDRESS",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Address",
          .Description = "Primary Address",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryAddressId",
          .ColumnName = "PRIMARY_ADDRESS_ID",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Address Id",
          .Description = "Primary Address Id",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryPhoneAddress",
          .ColumnName = "PRIMARY_PHONE_ADDRESS",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Phone Address",
          .Description = "Primary Phone Address",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryPhoneLocation",
          .ColumnName = "PRIMARY_PHONE_LOCATION",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Phone Location",
          .Description = "Primary Phone Location",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryFaxAddress",
          .ColumnName = "PRIMARY_FAX_ADDRESS",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Fax Address",
          .Description = "Primary Fax Address",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryFaxLocation",
          .ColumnName = "PRIMARY_FAX_LOCATION",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Fax Location",
          .Description = "Primary Fax Location",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryEmailAddress",
          .ColumnName = "PRIMARY_EMAIL_ADDRESS",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Email Address",
          .Description = "Primary Email Address",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "PrimaryEmailLocation",
          .ColumnName = "PRIMARY_EMAIL_LOCATION",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Primary Email Location",
          .Description = "Primary Email Location",
          .IsValueType = True,
          .MaxLength = 8000,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        ' The five user defined fields set no MaxLength, unlike every other string column here, so
        ' any length limit comes from the property info's own default.
        .Add(New StringValuePropertyInfo With {
          .Name = "UserDefinedField1",
          .ColumnName = "USER_DEFINED_FIELD_1",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "User Defined Field 1",
          .Description = "User Defined Field 1",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "UserDefinedField2",
          .ColumnName = "USER_DEFINED_FIELD_2",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "User Defined Field 2",
          .Description = "User Defined Field 2",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "UserDefinedField3",
          .ColumnName = "USER_DEFINED_FIELD_3",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "User Defined Field 3",
          .Description = "User Defined Field 3",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "UserDefinedField4",
          .ColumnName = "USER_DEFINED_FIELD_4",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "User Defined Field 4",
          .Description = "User Defined Field 4",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        .Add(New StringValuePropertyInfo With {
          .Name = "UserDefinedField5",
          .ColumnName = "USER_DEFINED_FIELD_5",
          .Type = GetType(String),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "User Defined Field 5",
          .Description = "User Defined Field 5",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .TypeRef = "varchar"
        })

        ' The three Has flags give no ColumnName, unlike every other entry, so they are not bound
        ' to a view column by this schema. Each starts as False.
        .Add(New BooleanValuePropertyInfo With {
          .Name = "HasPrimaryPhone",
          .Type = GetType(Boolean),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Has Primary Phone",
          .Description = "",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .DefaultValue = False
        })

        .Add(New BooleanValuePropertyInfo With {
          .Name = "HasPrimaryFax",
          .Type = GetType(Boolean),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Has Primary Fax",
          .Description = "",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .DefaultValue = False
        })

        .Add(New BooleanValuePropertyInfo With {
          .Name = "HasPrimaryEmail",
          .Type = GetType(Boolean),
          .PropertyType = Enumerations.PropertyTypeEnum.Data,
          .Caption = "Has Primary Email",
          .Description = "",
          .IsValueType = True,
          .AccessModifier = Enumerations.AccessModifiers.Public,
          .DefaultValue = False
        })

      End With

      ' The finished schema is stored only once all of its properties have been added.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Returns the bindable property descriptors of the item type, for callers that have only the
    ''' list type and no instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

      Dim t As Type
      Dim mi As System.Reflection.MethodInfo

      ' Looks up the concrete item type again, through the same interface mapping that
      ' InitializeClass uses for _ItemType.
      t = CType(App.GetAPITypeForInterface(GetType(API.WebInfo.IWebCustomerContactView)), Type)
      ' FlattenHierarchy, with Static and Public, also finds a public static PropertyDescriptors
      ' method that the item type inherits from a base class, not just one it declares.
      mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type offers no such method, the descriptors come from
      ' TypeDescriptor.GetProperties, which reports the type's public properties.
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' The target method is static and has no parameters, so Invoke gets Nothing for both the
        ' instance and the arguments.
        Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
