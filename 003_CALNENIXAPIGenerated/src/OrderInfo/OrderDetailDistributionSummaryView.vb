' Exposes rows of the ORD_DETAIL_DISTRIBUTION_SUMMARY_VW database view as a bindable list of
' read-only business objects. The list class describes the view's six columns in a schema, and its
' Fill overload filters on the four key columns before calling the base Fill. The item class reads
' each value through Getter, using the same property name that the schema declares.
' InitializeSchema reads _ListInterface, which InitializeClass sets, so it relies on
' InitializeClass having run first.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccessModifiers
Imports CALNENIX.Enumerations.StringPaddingDirectionEnum
Imports CALNENIX.Enumerations.NamespaceEnum
Imports CALNENIX.Enumerations.PropertyTypeEnum

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
 
  ''' <summary>
  ''' The Serializable and bindable attributes let the list be persisted and used as a data-binding
  ''' source for list controls.
  ''' </summary>
  <Serializable(), _
  System.ComponentModel.ListBindable(true), _
  System.ComponentModel.Bindable(true), _
  System.ComponentModel.Description("A collection of Order Detail Distribution Summary View objects")>
  Public Class OrderDetailDistributionSummaryViewList
    Inherits BusinessObjectCollection
    Implements IOrderDetailDistributionSummaryViewList

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' A Serializable type needs this constructor signature to be rebuilt from a serialization
    ''' stream.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Metadata "

    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when none was given, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Name.Length = 0 Then
        Name = "OrderDetailDistributionSummaryViewList"
      End If

      CALNENIXNamespace = NamespaceEnum.OrderInfo

      _ListInterface = GetType(IOrderDetailDistributionSummaryViewList)
      ' The concrete list and item types are looked up from their interfaces at run time, so
      ' whatever App maps to these interfaces is what gets created.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(IOrderDetailDistributionSummaryView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Properties / Methods "

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetailDistributionSummaryView
      Get
        ' An out-of-range index returns Nothing instead of throwing. With three items, indexes -1
        ' and 3 both give Nothing, while 0 to 2 return the typed item.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IOrderDetailDistributionSummaryView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, _
                                          ByVal OrderLineNumber As Decimal, _
                                          ByVal CompanyNumber As String, _
                                          ByVal Account As String)

      ' Resetting first keeps criteria from an earlier fill from combining with the new ones.
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      ' The filter holds strings, so the line number is converted with CStr; for example, 5D
      ' becomes "5".
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      Filter.Add("CompanyNumber", CompanyNumber)
      Filter.Add("Account", Account)
      ' The four filter keys match the schema property names that carry KeyPosition 1 to 4, so one
      ' call selects the rows for a single order line, company and account.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IOrderDetailDistributionSummaryView) As Integer Implements IOrderDetailDistributionSummaryViewList.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      ' Count - 1 is the new item's index when the base Add appends to the end of the list.
      Return Count - 1
    End Function

    Public Overloads Function AddNew() As IOrderDetailDistributionSummaryView
      Return CType(MyBase.AddNew, IOrderDetailDistributionSummaryView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this method creates the item without adding it to the list; the caller must
    ''' pass it to Add.
    ''' </summary>
    Public Shadows Function CreateNew() As IOrderDetailDistributionSummaryView Implements IOrderDetailDistributionSummaryViewList.CreateNew
      Dim lItem As IBusinessObject = BaseCreateNew()
      lItem.IsNewObjectFlag = True ' Make sure IsNewObject flag is set to True before adding it to the List Collection
      Return CType(lItem, IOrderDetailDistributionSummaryView)
    End Function

    Public Overloads Sub Remove(ByVal Item As IOrderDetailDistributionSummaryView) Implements IOrderDetailDistributionSummaryViewList.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    Protected Overrides Sub InitializeSchema()

      Dim lSchema As ISchema = New Schema

      ' The schema is named after the list interface's full name, which InitializeClass must
      ' already have set.
      lSchema.Name = _ListInterface.FullName
      lSchema.ItemCaption = "Order Detail Distribution Summary View"
      lSchema.TableName = "ORD_DETAIL_DISTRIBUTION_SUMMARY_VW"
      ' The source is marked as a view rather than a table.
      lSchema.DatabaseObjectType = DatabaseObjectTypeEnum.VIEW

      Dim lProperty As New StringValuePropertyInfo
      With lProperty
        .Name = "OrderNumber"
        .ColumnName = "order_no"
        .Type = GetType(String)
        .PropertyType = NormalType
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition values 1 to 4 give the order of the composite key: order number, line
        ' number, company number and account.
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = Left
        ' Chr(48) is the character '0', so order numbers are set to pad on the left with zeros,
        ' with MaxLength at 10.
        .PaddingCharacter = Chr(48)
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ORDER_NO"
      End With
      lSchema.Add(lProperty)

      Dim lIntProperty As New DecimalValuePropertyInfo
      With lIntProperty
        .Name = "OrderLineNumber"
        .ColumnName = "order_line_no"
        .Type = GetType(Decimal)
        .PropertyType = NormalType
        .Caption = "Order Line Number"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Line numbers are limited to the range -999 to 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "numeric"
      End With
      lSchema.Add(lIntProperty)

      Dim lProperty1 As New StringValuePropertyInfo
      With lProperty1
        .Name = "CompanyNumber"
        .ColumnName = "company_number"
        .Type = GetType(String)
        .PropertyType = NormalType
        .Caption = "Company Number"
        .Description = "This value property displays the company number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 5
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMPANY_NUMBER"
      End With
      lSchema.Add(lProperty1)

      Dim lProperty2 As New StringValuePropertyInfo
      With lProperty2
        .Name = "Account"
        .ColumnName = "account"
        .Type = GetType(String)
        .PropertyType = NormalType
        .Caption = "Account"
        .Description = "This value property displays the account."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MaxLength = 32
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "ACCOUNT_NO"
      End With
      lSchema.Add(lProperty2)

      Dim lProperty3 As New StringValuePropertyInfo
      With lProperty3
        .Name = "Description"
        .ColumnName = "description"
        .Type = GetType(String)
        .PropertyType = NormalType
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        ' Description has no KeyPosition, so it is not part of the key, although it is still
        ' required.
        .MaxLength = 50
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      lSchema.Add(lProperty3)

      Dim lIntProperty1 As New DecimalValuePropertyInfo
      With lIntProperty1
        .Name = "Amount"
        .ColumnName = "amount"
        .Type = GetType(Decimal)
        .PropertyType = NormalType
        .Caption = "Amount"
        .Description = "This value property displays the amount."
        .IsValueType = True
        .IsRequired = True
        ' Amount defaults to 0. Its limits of ±9999999999999.99 allow 13 whole digits and 2
        ' decimal places.
        .DefaultValue = 0
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "AMOUNT"
      End With
      lSchema.Add(lIntProperty1)

      ' The schema counts only once it is registered in Schemas; properties built above but not
      ' added here would not be known to the schema.
      Schemas.Add(lSchema)

    End Sub

#End Region

#Region " Property Descriptors "

    Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim type As Type = App.GetAPITypeForInterface(GetType(IOrderDetailDistributionSummaryView))
      ' The method looks for a public shared PropertyDescriptors method on the concrete item type,
      ' including one inherited through FlattenHierarchy. The item class below defines such a
      ' method.
      Dim mInfo As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", _
                                                                 Reflection.BindingFlags.Static Or _
                                                                 Reflection.BindingFlags.Public Or _
                                                                 Reflection.BindingFlags.FlattenHierarchy)
      If mInfo Is Nothing Then
        ' When no such method exists, the properties come from standard reflection through
        ' TypeDescriptor.
        Return System.ComponentModel.TypeDescriptor.GetProperties(type)
      Else
        ' The target and the argument list are both Nothing because the method is shared and takes
        ' no parameters.
        Return CType(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class ' OrderDetailDistributionSummaryViewList

#Region " Order Detail Distribution Summary View "

  <Serializable(), _
   System.ComponentModel.Description("Order Detail Distribution Summary View")>
  Public Class OrderDetailDistributionSummaryView
    Inherits BusinessObject
    Implements IOrderDetailDistributionSummaryView

#Region " Constructors "

    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' No DataRow is supplied here, so the item starts without row data.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Metadata "

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' The item is linked back to its list class so the framework knows which collection type
        ' holds it.
        Return GetType(OrderDetailDistributionSummaryViewList)
      End Get
    End Property

#End Region

#Region " Property Get Methods "

      Public Overridable ReadOnly Property OrderNumber() As String Implements IOrderDetailDistributionSummaryView.OrderNumber
      Get
            ' The key passed to Getter must match the schema property Name exactly; this applies
            ' to each getter below.
            Return Getter("OrderNumber")
          End Get
    End Property

      Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IOrderDetailDistributionSummaryView.OrderLineNumber
      Get
            ' OrderLineNumber is declared as Decimal in the schema, which matches this property's
            ' type.
            Return Getter("OrderLineNumber")
          End Get
    End Property

      Public Overridable ReadOnly Property CompanyNumber() As String Implements IOrderDetailDistributionSummaryView.CompanyNumber
      Get
            Return Getter("CompanyNumber")
          End Get
    End Property

      Public Overridable ReadOnly Property Account() As String Implements IOrderDetailDistributionSummaryView.Account
      Get
            Return Getter("Account")
          End Get
    End Property

      Public Overridable ReadOnly Property Description() As String Implements IOrderDetailDistributionSummaryView.Description
      Get
            Return Getter("Description")
          End Get
    End Property

      Public Overridable ReadOnly Property Amount() As Decimal Implements IOrderDetailDistributionSummaryView.Amount
      Get
            ' Amount is declared as Decimal in the schema, with a default of 0.
            Return Getter("Amount")
          End Get
    End Property

#End Region

#Region " Property Descriptors "

    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' This array sets the display order of the descriptors, which matches the order in the
      ' schema.
      Dim properties As String() = _
              {"OrderNumber", _
               "OrderLineNumber", _
               "CompanyNumber", _
               "Account", _
               "Description", _
               "Amount"}

      ' Only properties that carry BindableAttribute(True) are requested from the type cache.
      Dim attribs() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}

      Dim lPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection = _
          App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDetailDistributionSummaryView)), _
                                        attribs)
      ' Sort(properties) puts the descriptors in the order of the array above, so bound grids show
      ' the columns in that order rather than in reflection order.
      Return lPropertyDescriptors.Sort(properties)
    End Function

#End Region

  End Class ' OrderDetailDistributionSummaryView

#End Region

End Namespace
