' Holds a typed, bindable list of order detail commission payment business objects on top of
' BusinessObjectCollection. InitializeClass sets the collection's name and namespace and maps the
' list and item interfaces to the concrete API types registered for them. InitializeSchema then
' describes the ORDER_DETAIL_COMMISSION_PAYMENT table, its columns, its code lookups and an
' optional link to a customer, and reads _ListInterface, which InitializeClass sets. The typed
' members Item, Add, AddNew, CreateNew, Remove and Fill cast to or from the item interface and
' hand the work to the base collection. Fill by id rewrites the shared Filter before it loads.
Imports System
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports System.Reflection
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace OrderInfo

  ''' <summary>
  ''' A collection of Order Detail Commission Payment objects
  ''' </summary>
  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of Order Detail Commission Payment objects")> _
  Public Class OrderDetailCommissionPayments
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments

    '''<summary>
    ''' Create a new instance of OrderDetailCommissionPayments
    '''</summary>
    Public Sub New()
      ' The name is left empty here, so InitializeClass supplies the default
      ' "OrderDetailCommissionPayments".
      MyBase.New()
    End Sub

    '''<summary>
    ''' Create a new instance of OrderDetailCommissionPayments
    '''</summary>
    '''<param name="OrgId">The organization ID that this collection belongs to.</param>
    '''<param name="OrgUnitId">The organization unit that this collection belongs to.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' The organization and organization unit are handed unchanged to the base collection.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    '''<summary>
    ''' Create a new instance of OrderDetailCommissionPayments as a sub collection of the specified parent.
    '''</summary>
    '''<param name="Name">
    ''' The name of the assocation between this collection and it's parent. The name is assigned to the Name property,
    ''' and within a parent collection each sub collection's name must be unique.
    '''</param>
    '''<param name="ParentObject">The parent object of this sub collection.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      ' InitializeClass changes Name only when it is empty, so a non-empty association name set
      ' through this constructor is kept.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for a class marked Serializable; the base class restores the
    ''' collection's state from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Runs the class-level setup that InitializeSchema and the typed members rely on, above all
    ''' _ListInterface, whose FullName becomes the schema name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' The default applies only when no name was given, so a sub collection's association name is
      ' not overwritten.
      If Me.Name.Length = 0 Then Me.Name = "OrderDetailCommissionPayments"
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      ' Each interface is stored next to the concrete type that App.GetAPITypeForInterface
      ' resolves for it, so callers can work only through the interfaces.
      _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    '''<summary>
    ''' The order detail commission payment at the specified index in this collection.
    '''</summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, index 3 and
        ' index -1 both return Nothing, and indexes 0 to 2 return the stored item cast to the item
        ' interface.
        If (nIndex >= 0) And (nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment)
        Else
          Return Nothing
        End If
      End Get
    End Property

    '''<summary>
    '''Attempts to load all instances of OrderDetailCommissionPayment matching the provided criteria into the collection.
    '''</summary>
    Public Overridable Overloads Sub Fill(ByVal CommissionPaymentId As Long) Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.Fill
      ' Clears any earlier criteria so that the load below matches on this payment id alone and
      ' not on filters left over from an earlier call.
      Me.Filter.Reset()
      ' The id is stored as text, so 42 becomes the criterion CommissionPaymentId = "42".
      Me.Filter.Add("CommissionPaymentId", CStr(CommissionPaymentId))
      ' The parameterless base Fill performs the load using the Filter that was just built.
      Me.Fill()
    End Sub


    ''' <summary>
    ''' Returns the new item's position on the assumption that the base Add appends at the end, so
    ''' the first item added to an empty collection gets 0.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment) As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    '''<summary>
    ''' Create a new order detail commission payment instance and add it to this collection.
    '''</summary>
    Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.AddNew
      ' Goes through BindingList.AddNew, which creates a new item and adds it to the list, and
      ' returns that item as the typed payment interface.
      Return CType(Me, BindingList(Of Core.IBusinessObject)).AddNew()
    End Function

    ''' <summary>
    ''' Unlike AddNew, nothing in this method adds the created item to the collection; it only
    ''' builds one through BaseCreateNew and marks it as new.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.CreateNew
      Dim NewItem As Core.IBusinessObject
      NewItem = MyBase.BaseCreateNew()
      ' Flags the object as not yet stored, so it is treated as a new record and not an existing
      ' one.
      NewItem.IsNewObjectFlag = True
      Return NewItem
    End Function


    Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment) Implements CALNENIX.API.OrderInfo.IOrderDetailCommissionPayments.Remove
      ' Removal is handed directly to the base collection, which finds the item by reference.
      MyBase.Remove(Item)
    End Sub

    '''<summary>
    ''' This function is used to describe the object to the application, defining all its properites, relationships, and behaviors.
    '''</summary>
    Protected Overrides Sub InitializeSchema()
      ' Builds one schema that maps the item type to its table, then registers it in Schemas at
      ' the end.
      Dim Schema As Core.ISchema

      Schema = New Schema
      ' The schema is keyed by the full name of the list interface, which InitializeClass must
      ' already have set.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Order Detail Commission Payment"
      Schema.TableName = "ORDER_DETAIL_COMMISSION_PAYMENT"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' One descriptor per column or relationship. Declaration order does not matter, and the
      ' schema takes its order from the Schema.Add calls below.
      Dim propBaseCommissionPaymentAmount As DecimalValuePropertyInfo
      Dim propChangedOn As DateValuePropertyInfo
      Dim propAddedOn As DateValuePropertyInfo
      Dim propChangedBy As StringValuePropertyInfo
      Dim propAddedBy As StringValuePropertyInfo
      Dim propCommissionPaymentSubCustomerID As IntegerValuePropertyInfo
      Dim propCommissionPaymentStatusDate As DateValuePropertyInfo
      Dim propCommissionPaymentMasterCustomerId As StringValuePropertyInfo
      Dim propCommissionPaymentDate As DateValuePropertyInfo
      Dim propCommissionPaymentMethodCode As CodePropertyInfo
      Dim propCommissionPaymentStatusReasonCode As CodePropertyInfo
      Dim propCommissionPaymentStatusCode As CodePropertyInfo
      Dim propCommissionPaymentId As LongValuePropertyInfo
      Dim propCommissionPaymentCheckNumber As StringValuePropertyInfo
      Dim propComments As StringValuePropertyInfo
      Dim propConcurrencyId As LongValuePropertyInfo
      Dim propORD640Operator As StringValuePropertyInfo

      ' Primary key: KeyPosition 1, auto-numbered and required, within 0 to 999999999999 (twelve
      ' digits).
      propCommissionPaymentId = New LongValuePropertyInfo
      With propCommissionPaymentId
        .Name = "CommissionPaymentId"
        .ColumnName = "COMMISSION_PAYMENT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Payment Id"
        .Description = "This value property displays the commission payment ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        ' Every property in this schema is declared with PrivateSet.
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(propCommissionPaymentId)

      ' The Name set here, CommissionCustomerMasterCustomerId, differs from the variable name and
      ' is the exact string the customer relationship pairs refer to, so renaming it breaks that
      ' link.
      propCommissionPaymentMasterCustomerId = New StringValuePropertyInfo
      With propCommissionPaymentMasterCustomerId
        .Name = "CommissionCustomerMasterCustomerId"
        .ColumnName = "COMMISSION_CUSTOMER_MAST_CUST_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Customer Master Customer Id"
        .Description = "This value property displays the commission customer's master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The length limit comes from runtime parameters and is not fixed, and the value is
        ' uppercased and left-padded with the character "0".
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.AlwaysUpper
        .PaddingDirection = StringPaddingDirectionEnum.PadLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(propCommissionPaymentMasterCustomerId)

      ' The sub customer id, in the range 0 to 999, is the second half of the customer key,
      ' together with the master customer id above.
      propCommissionPaymentSubCustomerID = New IntegerValuePropertyInfo
      With propCommissionPaymentSubCustomerID
        .Name = "CommissionCustomerSubCustomerId"
        .ColumnName = "COMMISSION_CUSTOMER_SUB_CUST_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Customer Sub Customer Id"
        .Description = "This value property displays the commission customer's sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(propCommissionPaymentSubCustomerID)

      ' The status date is required, but the payment date below is not, so a payment can exist
      ' before it has a payment date.
      propCommissionPaymentStatusDate = New DateValuePropertyInfo
      With propCommissionPaymentStatusDate
        .Name = "CommissionPaymentStatusDate"
        .ColumnName = "COMMISSION_PYMT_STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Payment Status Date"
        .Description = "This value property displays the commission payment status date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "datetime"
      End With
      Schema.Add(propCommissionPaymentStatusDate)

      propCommissionPaymentDate = New DateValuePropertyInfo
      With propCommissionPaymentDate
        .Name = "CommissionPaymentDate"
        .ColumnName = "COMMISSION_PYMT_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Payment Date"
        .Description = "This value property displays the commission payment date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "datetime"
      End With
      Schema.Add(propCommissionPaymentDate)

      ' Required amount that allows negative values, within plus or minus 9999999999999.99, so
      ' thirteen integer digits and two decimals.
      propBaseCommissionPaymentAmount = New DecimalValuePropertyInfo
      With propBaseCommissionPaymentAmount
        .Name = "BaseCommissionPaymentAmount"
        .ColumnName = "BASE_COMMISSION_PYMT_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Base Commission Payment Amount"
        .Description = "This value property displays the base commission payment amount."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -9999999999999.99D
        .MaxValue = +9999999999999.99D
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(propBaseCommissionPaymentAmount)

      ' Optional check number of at most 20 characters, with no capitalization rule.
      propCommissionPaymentCheckNumber = New StringValuePropertyInfo
      With propCommissionPaymentCheckNumber
        .Name = "CommissionPaymentCheckNumber"
        .ColumnName = "COMMISSION_PYMT_CHECK_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Commission Payment Check Number"
        .Description = "This value property displays the commission payment check's number."
        .IsValueType = True
        .MaxLength = 20
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "varchar"
      End With
      Schema.Add(propCommissionPaymentCheckNumber)

      ' Optional free text of at most 255 characters.
      propComments = New StringValuePropertyInfo
      With propComments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "This value property displays the optional comments about the commission payment."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      Schema.Add(propComments)

      ' Optional operator id, kept uppercase with the USER_ID type like the audit user columns
      ' below.
      propORD640Operator = New StringValuePropertyInfo
      With propORD640Operator
        .Name = "ORD640Operator"
        .ColumnName = "ORD640_OPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "ORD640 Operator"
        .Description = "This value property displays the ORD640 Operator."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AlwaysUpper
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "USER_ID"
      End With
      Schema.Add(propORD640Operator)

      ' Audit columns: AddedBy and AddedOn are required, while ChangedBy and ChangedOn are
      ' optional because a record that was never modified has no values for them.
      propAddedBy = New StringValuePropertyInfo
      With propAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AlwaysUpper
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "USER_ID"
      End With
      Schema.Add(propAddedBy)

      propAddedOn = New DateValuePropertyInfo
      With propAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "datetime"
      End With
      Schema.Add(propAddedOn)

      propChangedBy = New StringValuePropertyInfo
      With propChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AlwaysUpper
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "USER_ID"
      End With
      Schema.Add(propChangedBy)

      propChangedOn = New DateValuePropertyInfo
      With propChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "datetime"
      End With
      Schema.Add(propChangedOn)

      ' Required concurrency value within plus or minus 999999999999. Unlike the primary key, it
      ' may be negative.
      propConcurrencyId = New LongValuePropertyInfo
      With propConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = +999999999999
        .AccessModifier = AccessModifiers.PrivateSet
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(propConcurrencyId)

      ' Code properties hold AppCode values whose allowed codes are chosen by the Type and
      ' Subsystem parameters. This status code is required and belongs to the ORD subsystem.
      propCommissionPaymentStatusCode = New CodePropertyInfo
      With propCommissionPaymentStatusCode
        .Name = "CommissionPaymentStatusCode"
        .ColumnName = "COMMISSION_PYMT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Commission Payment Status Code"
        .Description = "This code property displays the Commission Payment Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.PrivateSet
        .Parameters.Add(New CodeParameter("Type", "COMMISSION_PYMT_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(propCommissionPaymentStatusCode)

      propCommissionPaymentStatusReasonCode = New CodePropertyInfo
      With propCommissionPaymentStatusReasonCode
        ' The property name drops the "Commission" prefix, and the lookup uses the SFA subsystem,
        ' unlike the ORD subsystem of the status and method codes.
        .Name = "PaymentStatusReasonCode"
        .ColumnName = "PYMT_STATUS_REASON_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Payment Status Reason Code"
        .Description = "This code property displays the Payment Status Reason code."
        .AccessModifier = AccessModifiers.PrivateSet
        .Parameters.Add(New CodeParameter("Type", "PYMT_STATUS_REASON", False))
        .Parameters.Add(New CodeParameter("Subsystem", "SFA", False))
      End With
      Schema.Add(propCommissionPaymentStatusReasonCode)

      ' Optional payment method code, looked up under COMMISSION_PYMT_METHOD in the ORD subsystem.
      propCommissionPaymentMethodCode = New CodePropertyInfo
      With propCommissionPaymentMethodCode
        .Name = "CommissionPaymentMethodCode"
        .ColumnName = "COMMISSION_PYMT_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Commission Payment Method Code"
        .Description = "This code property displays the Commission Payment Method code."
        .AccessModifier = AccessModifiers.PrivateSet
        .Parameters.Add(New CodeParameter("Type", "COMMISSION_PYMT_METHOD", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      Schema.Add(propCommissionPaymentMethodCode)

      ' Links each payment to zero or one customer through the customers collection. MinOccurs 0
      ' and MaxOccurs 1 allow a missing customer.
      Dim propCommissionCustomer As New ListPropertyInfo
      With propCommissionCustomer
        .Name = "CommissionCustomer"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Commission Customer"
        .Description = "This list property displays the Commission Customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Each pair matches one of this object's properties, by its schema Name, to a customer
        ' property. The master id and the sub id together identify the customer.
        .Relationship.Add(New RelationshipPair("CommissionCustomerMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ChildPropertyNewCompatible))
        .Relationship.Add(New RelationshipPair("CommissionCustomerSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ChildPropertyNewCompatible))
        .Relationship.RelationshipType = RelationshipTypeEnum.Association
        .AccessModifier = AccessModifiers.PrivateSet
      End With
      Schema.Add(propCommissionCustomer)

      ' Registers the finished schema. Properties added to Schema after this line would still need
      ' to be in place before the schema is used.
      Me.Schemas.Add(Schema)
    End Sub

    '''<summary>
    ''' This function is used externally by the user interface to pre-obtain property descriptors for all available properties.
    '''</summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Shared method, so it works without an instance by resolving the concrete item type from
      ' the item interface.
      Dim Member As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailCommissionPayment))
      Dim accessor As MethodInfo

      ' Looks for a public static PropertyDescriptors method on the item type, including inherited
      ' static members through FlattenHierarchy.
      accessor = Member.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If accessor Is Nothing Then
        ' When no such method exists, the standard TypeDescriptor reflection of the item type is
        ' used instead.
        Return TypeDescriptor.GetProperties(Member)
      Else
        ' The method is invoked with no target because it is static, and with no arguments, and
        ' its result is cast to the descriptor collection.
        Return CType(accessor.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class
End Namespace
