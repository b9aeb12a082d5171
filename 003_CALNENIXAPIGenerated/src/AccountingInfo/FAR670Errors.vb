' Holds a data-bindable, typed list of FAR670 error records, keyed by order number, order line
' number and reporting job ID. InitializeClass names the list and resolves the list and item
' implementation types from their interfaces through App. InitializeSchema then describes the
' FAR670_Error table's columns, keys, lengths, padding and ranges, and registers that description
' in Schemas. Fill(order, line, job) resets the filter, loads the three key values as strings and
' calls the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' IFAR670Error and the base IBusinessObject, and PropertyDescriptors supplies binding metadata
' taken from the item type.
Imports System.ComponentModel
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions


Namespace AccountingInfo
  ''' <summary>
  ''' Serializable works with the deserialization constructor below. ListBindable and Bindable
  ''' expose the collection and its items to designer data binding.
  ''' </summary>
  <Serializable()> _
  <Description("A collection of FAR670 Error objects")> _
  <ComponentModel.ListBindable(True)> _
  <ComponentModel.Bindable(True)> _
  Public Class FAR670Errors
    Inherits BusinessObjectCollection
    Implements IFAR670Errors


#Region " Constructor "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub


    ''' <summary>
    ''' Passes the organization and organization unit IDs straight to the base constructor; this
    ''' class does not use them itself.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub


    ''' <summary>
    ''' Gives the collection a name and a parent business object. A non-empty name given here is not
    ''' replaced by the default in InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub


    ''' <summary>
    ''' The runtime calls this constructor when it deserializes an instance, and it hands the stored
    ''' state to the base class.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub


#End Region

    ''' <summary>
    ''' Sets the collection's identity. The interface fields must be set before InitializeSchema
    ''' runs, because it reads _ListInterface.FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Replaces the name only when it is empty, so a name that was already given is kept.
      If Me.Name.Length = 0 Then Me.Name = "FAR670Errors"
      CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo
      _ListInterface = GetType(CALNENIX.API.AccountingInfo.IFAR670Errors)
      ' Resolves the concrete list type from the interface set on the line above, so these two
      ' lines must stay in this order.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IFAR670Error)
      ' The item type is resolved the same way; AddNew and CreateNew return objects that are cast
      ' to IFAR670Error.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside the list instead of throwing. With three items, index 3
    ''' or -1 yields Nothing, while index 2 returns the last item.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFAR670Error Implements IFAR670Errors.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IFAR670Error)
        Return Nothing
      End Get
    End Property


    ''' <summary>
    ''' Loads the errors for one order line and reporting job. Filter.Reset clears earlier
    ''' conditions so repeated calls do not stack. The names match the three key properties in the
    ''' schema. For example, Fill("123", 1D, 42) filters on OrderNumber "123", OrderLineNumber "1"
    ''' and ReportingJobId "42" before the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String,
                                          ByVal OrderLineNumber As Decimal,
                                          ByVal ReportingJobId As Long)
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      Filter.Add("ReportingJobId", CStr(ReportingJobId))
      Fill()
    End Sub


    ''' <summary>
    ''' Returns Count - 1, which is the new item's index when the base appends it to the end. After
    ''' an add to an empty list, it returns 0.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFAR670Error) As Integer Implements IFAR670Errors.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function


    ''' <summary>
    ''' Shadows rather than overrides the base AddNew so that it can return the typed interface.
    ''' Callers holding a base-class reference still reach the base version.
    ''' </summary>
    Public Shadows Function AddNew() As IFAR670Error Implements IFAR670Errors.AddNew
      Return DirectCast(MyBase.AddNew(), IFAR670Error)
    End Function


    ''' <summary>
    ''' Builds an item through BaseCreateNew and flags it as new before returning it. Nothing in
    ''' this method adds the item to the collection.
    ''' </summary>
    Public Function CreateNew() As IFAR670Error Implements IFAR670Errors.CreateNew
      Dim item As IBusinessObject = MyBase.BaseCreateNew()
      item.IsNewObjectFlag = True
      Return DirectCast(item, IFAR670Error)
    End Function


    ''' <summary>
    ''' Casts to IBusinessObject so that the base Remove overload is called.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFAR670Error) Implements IFAR670Errors.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub


    ''' <summary>
    ''' Describes the table behind this list. KeyPosition 1 to 3 on OrderNumber, OrderLineNumber and
    ''' ReportingJobId forms the composite key, and these are the same fields that Fill filters on.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim prop As ValuePropertyInfo

      'Get base structure
      Dim schema As ISchema = New Schema
      ' The schema is named after the list interface's full name, so _ListInterface must already
      ' be set.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "FAR670 Error"
      schema.TableName = "FAR670_Error"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Add properties

      'Order Number
      prop = (New StringValuePropertyInfo With {
             .Name = "OrderNumber",
             .ColumnName = "ORDER_NO",
             .Type = GetType(String),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Order Number",
             .Description = "This value property displays the order number.",
             .IsValueType = True,
             .IsRequired = True,
             .KeyPosition = 1,
             .MaxLength = 10,
             .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
             .PaddingCharacter = "0"c,
             .PaddingPrefix = "1",
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "ORDER_NO"
             })
      ' Order number is required and is the first key column. It holds at most 10 characters and
      ' is left-padded with '0', with padding prefix "1".
      schema.Add(prop)

      'Line Number
      prop = (New DecimalValuePropertyInfo With {
               .Name = "OrderLineNumber",
               .ColumnName = "ORDER_LINE_NO",
               .Type = GetType(Decimal),
               .PropertyType = PropertyTypeEnum.Regular,
               .Caption = "Line",
               .Description = "This value property displays the order line number.",
               .IsValueType = True,
               .IsRequired = True,
               .KeyPosition = 2,
               .MinValue = -999D,
               .MaxValue = 999D,
               .AccessModifier = AccessModifiers.ReadWrite,
               .TypeRef = "numeric"
              })
      ' Line number is the second key column, a Decimal limited to -999 through 999.
      schema.Add(prop)

      'Reporting Job ID
      prop = (New LongValuePropertyInfo With {
               .Name = "ReportingJobId",
               .ColumnName = "TRS_JOB_ID",
               .Type = GetType(Long),
               .PropertyType = PropertyTypeEnum.Regular,
               .Caption = "Job",
               .Description = "This value property displays the reporting job ID.",
               .IsValueType = True,
               .IsRequired = True,
               .KeyPosition = 3,
               .MinValue = -999999999999L,
               .MaxValue = 999999999999L,
               .AccessModifier = AccessModifiers.ReadWrite,
               .TypeRef = "NUMERIC_ID"
              })
      ' Reporting job ID is the third key column, a Long limited to plus or minus 999999999999
      ' (twelve digits).
      schema.Add(prop)

      'Product ID
      prop = (New LongValuePropertyInfo With {
               .Name = "ProductId",
               .ColumnName = "PRODUCT_ID",
               .Type = GetType(Long),
               .PropertyType = PropertyTypeEnum.Regular,
               .Caption = "Product ID",
               .Description = "This value property displays the product ID.",
               .IsValueType = True,
               .MinValue = -999999999999L,
               .MaxValue = 999999999999L,
               .AccessModifier = AccessModifiers.ReadWrite,
               .TypeRef = "NUMERIC_ID"
              })
      ' Product ID shares the job ID's range but has no IsRequired setting, unlike the key
      ' columns.
      schema.Add(prop)

      'Subsystem
      prop = (New StringValuePropertyInfo With {
             .Name = "Subsystem",
             .ColumnName = "SUBSYSTEM",
             .Type = GetType(String),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Subsystem",
             .Description = "This value property displays the subsystem.",
             .IsValueType = True,
             .IsRequired = True,
             .MaxLength = 4,
             .Capitalization = CapitalizationRuleEnum.UpperCase,
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "SUBSYSTEM_CODE"
             })
      ' Subsystem is required, at most 4 characters, and set to upper case.
      schema.Add(prop)

      'Organization ID
      prop = (New StringValuePropertyInfo With {
              .Name = "OrganizationId",
              .ColumnName = "ORG_ID",
              .Type = GetType(String),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Organization",
              .Description = "This value property displays the organization ID.",
              .IsValueType = True,
              .IsRequired = True,
              .MaxLength = 8,
              .Capitalization = CapitalizationRuleEnum.UpperCase,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "ORG"
             })
      ' Organization and organization unit below share TypeRef "ORG". Both are required, at most 8
      ' characters, and upper case.
      schema.Add(prop)

      'Organization Unit ID
      prop = (New StringValuePropertyInfo With {
           .Name = "OrganizationUnitId",
           .ColumnName = "ORG_UNIT_ID",
           .Type = GetType(String),
           .PropertyType = PropertyTypeEnum.Regular,
           .Caption = "Org Unit",
           .Description = "This value property displays the Org Unit ID.",
           .IsValueType = True,
           .IsRequired = True,
           .MaxLength = 8,
           .Capitalization = CapitalizationRuleEnum.UpperCase,
           .AccessModifier = AccessModifiers.ReadWrite,
           .TypeRef = "ORG"
          })
      schema.Add(prop)

      'InvoiceNumber
      prop = (New StringValuePropertyInfo With {
           .Name = "InvoiceNumber",
           .ColumnName = "INVOICE_NO",
           .Type = GetType(String),
           .PropertyType = PropertyTypeEnum.Regular,
           .Caption = "Invoice Number",
           .Description = "This value property displays the invoice number.",
           .IsValueType = True,
           .MaxLength = 10,
           .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
           .PaddingCharacter = "0"c,
           .PaddingPrefix = "",
           .AccessModifier = AccessModifiers.ReadWrite,
           .TypeRef = "INVOICE_NO"
          })
      ' Invoice number is optional. It is left-padded with '0' to at most 10 characters.
      schema.Add(prop)

      'InvoiceDate
      prop = (New DateValuePropertyInfo With {
           .Name = "InvoiceDate",
           .ColumnName = "INVOICE_DATE",
           .Type = GetType(Date),
           .PropertyType = PropertyTypeEnum.Regular,
           .Caption = "Invoice Date",
           .Description = "This value property displays the invoice date.",
           .IsValueType = True,
           .AccessModifier = AccessModifiers.ReadWrite,
           .TypeRef = "datetime"
          })
      ' Invoice date is optional and has no range limits set here.
      schema.Add(prop)

      'Bill To Customer ID
      prop = (New StringValuePropertyInfo With {
             .Name = "BillMasterCustomerId",
             .ColumnName = "BILL_MASTER_CUSTOMER_ID",
             .Type = GetType(String),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Bill-To ID",
             .Description = "This value property displays the bill-to customer ID.",
             .IsValueType = True,
             .IsRequired = True,
             .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
             .Capitalization = CapitalizationRuleEnum.UpperCase,
             .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
             .PaddingCharacter = "0"c,
             .PaddingPrefix = "",
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "CUSTOMER_ID"
             })
      ' The bill-to customer ID length is read from
      ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, so application
      ' parameters must be available at that point.
      schema.Add(prop)

      'Bill To Sub Customer
      prop = (New IntegerValuePropertyInfo With {
             .Name = "BillSubCustomerId",
             .ColumnName = "BILL_SUB_CUSTOMER_ID",
             .Type = GetType(Integer),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Sub ID",
             .Description = "This value property displays the bill-to subcustomer ID.",
             .IsValueType = True,
             .IsRequired = True,
             .MinValue = -999,
             .MaxValue = 999,
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "SUB_SEQUENCE"
              })
      ' Sub-customer IDs are Integers limited to -999 through 999.
      schema.Add(prop)

      'Ship To Customer ID
      prop = (New StringValuePropertyInfo With {
             .Name = "ShipMasterCustomerId",
             .ColumnName = "SHIP_MASTER_CUSTOMER_ID",
             .Type = GetType(String),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Ship-To ID",
             .Description = "This value property displays the ship-to customer ID.",
             .IsValueType = True,
             .IsRequired = True,
             .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
             .Capitalization = CapitalizationRuleEnum.UpperCase,
             .PaddingDirection = StringPaddingDirectionEnum.PadLeft,
             .PaddingCharacter = "0"c,
             .PaddingPrefix = "",
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "CUSTOMER_ID"
              })
      ' Ship-to customer ID uses the same runtime length, padding and case rules as bill-to.
      schema.Add(prop)

      'Ship To Sub Customer
      prop = (New IntegerValuePropertyInfo With {
             .Name = "ShipSubCustomerId",
             .ColumnName = "SHIP_SUB_CUSTOMER_ID",
             .Type = GetType(Integer),
             .PropertyType = PropertyTypeEnum.Regular,
             .Caption = "Sub ID",
             .Description = "This value property displays the ship-to subcustomer ID.",
             .IsValueType = True,
             .IsRequired = True,
             .MinValue = -999,
             .MaxValue = 999,
             .AccessModifier = AccessModifiers.ReadWrite,
             .TypeRef = "SUB_SEQUENCE"
              })
      ' Ship-to sub-customer mirrors the bill-to sub-customer range.
      schema.Add(prop)

      'ErrorNumber
      prop = New StringValuePropertyInfo With {
               .Name = "ErrorNumber",
               .ColumnName = "ERROR_NO",
               .Type = GetType(String),
               .PropertyType = PropertyTypeEnum.Regular,
               .Caption = "Error Number",
               .Description = "This value property displays the error number.",
               .IsValueType = True,
               .MaxLength = 4,
               .AccessModifier = AccessModifiers.ReadWrite,
               .TypeRef = "int"
          }
      ' Error number is stored as a string of at most 4 characters and is optional.
      schema.Add(prop)

      'Audit Trail
      prop = New StringValuePropertyInfo With {
              .Name = "AddedBy",
              .ColumnName = "ADDOPER",
              .Type = GetType(String),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Added by",
              .Description = "This value property displays the name of the person who added the record.",
              .IsValueType = True,
              .IsRequired = True,
              .MaxLength = 20,
              .Capitalization = CapitalizationRuleEnum.UpperCase,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "USER_ID"
          }
      ' AddedBy is required, at most 20 characters, and upper case.
      schema.Add(prop)

      prop = New DateValuePropertyInfo With {
              .Name = "AddedOn",
              .ColumnName = "ADDDATE",
              .Type = GetType(Date),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Added on",
              .Description = "This value property displays the date the record was added.",
              .IsValueType = True,
              .IsRequired = True,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "datetime"
          }
      ' AddedOn is required, while the two modification fields below are optional.
      schema.Add(prop)

      prop = New StringValuePropertyInfo With {
              .Name = "ChangedBy",
              .ColumnName = "MODOPER",
              .Type = GetType(String),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Modified by",
              .Description = "This value property displays the name of the person who last modified the record.",
              .IsValueType = True,
              .MaxLength = 20,
              .Capitalization = CapitalizationRuleEnum.UpperCase,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "USER_ID"
          }
      schema.Add(prop)

      prop = New DateValuePropertyInfo With {
              .Name = "ChangedOn",
              .ColumnName = "MODDATE",
              .Type = GetType(Date),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Modified on",
              .Description = "This value property displays the date the record was last modified.",
              .IsValueType = True,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "datetime"
          }
      ' ChangedOn has the same date type as AddedOn but no IsRequired setting.
      schema.Add(prop)

      prop = (New LongValuePropertyInfo With {
              .Name = "ConcurrencyId",
              .ColumnName = "CONCURRENCY_ID",
              .Type = GetType(Long),
              .PropertyType = PropertyTypeEnum.Regular,
              .Caption = "Concurrency ID",
              .Description = "This value property displays the concurrency ID.",
              .IsValueType = True,
              .IsRequired = True,
              .DefaultValue = 0,
              .MinValue = -999999999999L,
              .MaxValue = 999999999999L,
              .AccessModifier = AccessModifiers.ReadWrite,
              .TypeRef = "CONCURRENCY_ID"
              })
      ' Concurrency ID is required and starts at 0 when not otherwise set.
      schema.Add(prop)

      'Add schema to the collection
      Schemas.Add(schema)

    End Sub


    ''' <summary>
    ''' Returns bindable property descriptors without needing an instance. It resolves the item
    ''' implementation type and looks for a public static PropertyDescriptors method, including
    ''' inherited ones (FlattenHierarchy).
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim itemType As Type = App.GetAPITypeForInterface(GetType(IFAR670Error))
      Dim method As Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' When the item type has no such method, it falls back to the standard reflected
        ' properties of that type.
        Return ComponentModel.TypeDescriptor.GetProperties(itemType)
      Else
        ' Invokes the static method with no target and no arguments, then casts the result. A
        ' result of another type raises InvalidCastException.
        Return DirectCast(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
