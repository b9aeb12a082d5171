' Provides a typed, data-bindable collection of web membership renewal order detail view rows on
' top of BusinessObjectCollection. InitializeClass records the list and item interfaces and looks
' up their concrete types through Global.App. InitializeSchema then describes the view's columns,
' key parts and value limits in a Schema, and it reads _ListInterface, so it depends on
' InitializeClass having run first. Fill narrows loading to one order line and product by
' resetting the filter and adding the three key values before calling the base Fill. The typed
' members cast between IBusinessObject and the item interface, and PropertyDescriptors asks the
' resolved item type for its descriptors through reflection.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo
  ''' <summary>
  ''' Serializable works with the SerializationInfo constructor below, and the two bindable
  ''' attributes let data-binding consumers treat the collection as a list source.
  ''' </summary>
  <Description("A collection of Web Membership Renewal Order Detail View objects"), System.Serializable(), Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class WebMembershipRenewalOrderDetailViewList
    Inherits BusinessObjectCollection
    Implements IWebMembershipRenewalOrderDetailViewList
#Region " Constructors "

    ''' <summary>
    ''' Passes straight to the base constructor; setup beyond that is left to the base class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes both identifiers through unchanged to the base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Hands the name and parent object to the base; InitializeClass only supplies a default name
    ''' when Name is still empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Needed to rebuild the collection from serialized data; the base constructor restores the
    ''' stored state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "

    Protected Overrides Sub InitializeClass()
      ' Keeps any name that is already set and only fills in the class name when Name is empty.
      If Me.Name.Length = 0 Then Me.Name = "WebMembershipRenewalOrderDetailViewList"
      CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
      _ListInterface = GetType(IWebMembershipRenewalOrderDetailViewList)
      ' The concrete list type is resolved from the interface rather than named here, so the type
      ' in use is whatever Global.App returns for the interface.
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

      ' The item types are resolved the same way; CreateNew, AddNew and PropertyDescriptors all
      ' return or inspect items of the resolved type.
      _ItemInterface = GetType(IWebMembershipRenewalOrderDetailView)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)


    End Sub

    ''' <summary>
    ''' Each property info maps a property Name to a ColumnName with its .NET type, caption and
    ''' limits, and is added to the schema in the order shown.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema()

      ' FullName fails if _ListInterface is Nothing, so InitializeClass must already have set it.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Web Membership Renewal Order Detail View"
      oSchema.TableName = "WEB_MBR_RENEWAL_ORDER_DETAIL_VW"
      ' Marks the source as a database view rather than a table.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' OrderNumber is key part 1 of a three-part key, with OrderLineNumber as part 2 and
      ' ProductId as part 3; these are the same three fields that Fill filters on.
      Dim oProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Order Number"
        .Description = "Order Number"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 10
        ' Configures left padding with the character 0 and a prefix of 1, within the 10-character
        ' maximum.
        .PaddingDirection = StringPaddingDirectionEnum.PadLeftSide
        .PaddingCharacter = CChar("0")
        .PaddingPrefix = "1"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      oSchema.Add(oProperty)
      ' Decimal key part 2; the limits allow whole or fractional values from -999 to 999.
      Dim oProperty1 As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With oProperty1
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Order Line Number"
        .Description = "Order Line Number"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      oSchema.Add(oProperty1)
      ' Uses the same -999 to 999 range as OrderLineNumber, but it is neither required nor part of
      ' the key.
      Dim oProperty2 As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With oProperty2
        .Name = "RelatedLineNumber"
        .ColumnName = "RELATED_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Related Line Number"
        .Description = "Related Line Number"
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      oSchema.Add(oProperty2)
      ' Long key part 3, bounded to twelve digits either side of zero, well within the range of
      ' Long.
      Dim oProperty3 As LongValuePropertyInfo = New LongValuePropertyInfo()
      With oProperty3
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Product Id"
        .Description = "Product Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oProperty3)
      ' Required, and limited to 24 characters.
      Dim oProperty4 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty4
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Product"
        .Description = "Product"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oProperty4)
      Dim oProperty5 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty5
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Description"
        .Description = "Description"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 500
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oProperty5)
      Dim oProperty6 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty6
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Subsystem"
        .Description = "Subsystem"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 4
        ' Values are held in upper case under this rule, so a code such as "mbr" would be kept as
        ' "MBR"; at most 4 characters.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      oSchema.Add(oProperty6)
      ' Required amount with a default of 0.
      Dim oProperty7 As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With oProperty7
        .Name = "ActualTotalAmount"
        .ColumnName = "ACTUAL_TOTAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Actual Total Amount"
        .Description = "Actual Total Amount"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        ' The D suffix makes the limits Decimal literals, giving 13 integer digits and 2 decimal
        ' places exactly; the largest value is 9999999999999.99.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      oSchema.Add(oProperty7)
      ' Optional, with no maximum length set and an empty description.
      Dim oProperty8 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty8
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "CurrencyCode"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty8)
      ' The five user-defined fields share one pattern: optional varchar strings with no maximum
      ' length.
      Dim oProperty9 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty9
        .Name = "UserDefinedField1"
        .ColumnName = "USER_DEFINED_FIELD_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "UserDefinedField1"
        .Description = "UserDefinedField1"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty9)
      Dim oProperty10 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty10
        .Name = "UserDefinedField2"
        .ColumnName = "USER_DEFINED_FIELD_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "UserDefinedField2"
        .Description = "UserDefinedField2"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty10)
      Dim oProperty11 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty11
        .Name = "UserDefinedField3"
        .ColumnName = "USER_DEFINED_FIELD_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "UserDefinedField3"
        .Description = "UserDefinedField3"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty11)
      Dim oProperty12 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty12
        .Name = "UserDefinedField4"
        .ColumnName = "USER_DEFINED_FIELD_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "UserDefinedField4"
        .Description = "UserDefinedField4"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty12)
      Dim oProperty13 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty13
        .Name = "UserDefinedField5"
        .ColumnName = "USER_DEFINED_FIELD_5"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "UserDefinedField5"
        .Description = "UserDefinedField5"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty13)
      Dim oProperty14 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty14
        .Name = "SmallImageFileName"
        .ColumnName = "SMALL_IMAGE_FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Small Image File Name"
        .Description = "Small Image File Name"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oProperty14)
      ' Integer column that the description marks as used for sorting; it is not required.
      Dim oProperty18 As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
      With oProperty18
        .Name = "SortOrder"
        .ColumnName = "SORT_ORDER"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "SortOrder"
        .Description = "Used for Sorting"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "int"
      End With
      oSchema.Add(oProperty18)
      ' A code property rather than a plain value: its type is OrderDetailRateStructure, and it is
      ' looked up with the row's PRODUCT_ID passed as a parameter.
      Dim oProperty22 As CodePropertyInfo = New CodePropertyInfo()
      With oProperty22
        .Name = "RateStructure"
        .ColumnName = "RATE_STRUCTURE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(OrderDetailRateStructure)
        .Caption = "Rate Structure"
        .Description = "Rate Structure"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("ProductId", "PRODUCT_ID", True))
      End With
      oSchema.Add(oProperty22)
      ' Takes two parameters, the product id and the rate structure, so the rate code is looked up
      ' using both of them; here the parameter names are written in column form.
      Dim oProperty23 As CodePropertyInfo = New CodePropertyInfo()
      With oProperty23
        .Name = "RateCode"
        .ColumnName = "RATE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(OrderRateCode)
        .Caption = "Rate"
        .Description = "Rate"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))
        .Parameters.Add(New CodeParameter("RATE_STRUCTURE", "RATE_STRUCTURE", True))
      End With
      oSchema.Add(oProperty23)

      ' No ColumnName is set, unlike the properties above, so this string is not tied to a column
      ' of the view.
      Dim oProperty70 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty70
        .Name = "ActualTotalAmountFormatted"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Actual Total Amount"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      oSchema.Add(oProperty70)

      ' Likewise has no ColumnName; it is a display string for the amount together with the rate
      ' code.
      Dim oProperty71 As StringValuePropertyInfo = New StringValuePropertyInfo()
      With oProperty71
        .Name = "ActualTotalAmountWithRCFormatted"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Actual Total Amount With Rate Code Formatted"
        .Description = "Actual Total Amount With Rate Code Formatted"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      oSchema.Add(oProperty71)

      ' The schema is registered only after every property has been added.
      Schemas.Add(oSchema)
    End Sub

#End Region

#Region " Accessors "

    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing; with 3 items, indexes 0 to 2
    ''' return items and -1 or 3 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IWebMembershipRenewalOrderDetailView Implements IWebMembershipRenewalOrderDetailViewList.Item
      Get
        ' And evaluates both comparisons, which only read counts, so no side effect depends on
        ' evaluation order.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IWebMembershipRenewalOrderDetailView)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads the rows for one order line and product: 3 filter entries, one for each key part
    ''' defined in the schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ProductId As Long)
      ' Resetting first keeps criteria from an earlier Fill from adding up with the new ones.
      Me.Filter.Reset()
      ' Filter keys are schema property names, not column names such as ORDER_NO.
      Filter.Add("OrderNumber", OrderNumber)
      Filter.Add("OrderLineNumber", OrderLineNumber)
      Filter.Add("ProductId", ProductId)
      Me.Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1, which is the new item's position when the base Add appends
    ''' to the end.
    ''' </summary>
    Public Function Add(ByVal Item As IWebMembershipRenewalOrderDetailView) As Integer Implements IWebMembershipRenewalOrderDetailViewList.Add
      ' The widening cast lets the base collection store the item as an IBusinessObject.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the typed interface instead of the base type.
    ''' </summary>
    Public Shadows Function AddNew() As IWebMembershipRenewalOrderDetailView Implements IWebMembershipRenewalOrderDetailViewList.AddNew
      Return CType(MyBase.AddNew, IWebMembershipRenewalOrderDetailView)
    End Function

    ''' <summary>
    ''' Creates an item of the resolved item type through BaseCreateNew and marks it as new before
    ''' returning it.
    ''' </summary>
    Public Shadows Function CreateNew() As IWebMembershipRenewalOrderDetailView Implements IWebMembershipRenewalOrderDetailViewList.CreateNew
      Dim obj As IBusinessObject = BaseCreateNew()
      ' Setting IsNewObjectFlag marks the object as new in the object it returns.
      obj.IsNewObjectFlag = True
      Return CType(obj, IWebMembershipRenewalOrderDetailView)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject and removes through the base collection.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IWebMembershipRenewalOrderDetailView) Implements IWebMembershipRenewalOrderDetailViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Shared, so descriptors for the item type can be read without a list instance.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Uses the same interface-to-type lookup as InitializeClass, so the descriptors belong to
      ' the concrete item type.
      Dim soClassInfo As Type = Global.App.GetAPITypeForInterface(GetType(IWebMembershipRenewalOrderDetailView))
      Dim oMethodInfo As MethodInfo

      ' FlattenHierarchy with Static includes public static methods inherited from base classes,
      ' so a PropertyDescriptors defined on an ancestor is found as well.
      oMethodInfo = soClassInfo.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)

      ' When no such method exists, the standard TypeDescriptor properties of the type are used.
      If oMethodInfo Is Nothing Then
        Return TypeDescriptor.GetProperties(soClassInfo)
      Else
        ' Invokes the static method with no instance and no arguments, then casts its result to
        ' PropertyDescriptorCollection.
        Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
