' Defines the collection of payor audit items and the schema that maps each item property to a
' column of the ORD_PAYOR_AUDIT table. InitializeClass resolves the list and item types from their
' interfaces through App. InitializeSchema then builds one Schema, whose name is taken from the
' list interface. That schema covers the data columns, two optional single-customer relationships
' and two name properties with no column. Fill narrows the base Filter to a single audit id before
' loading. PropertyDescriptors hands off by reflection to the item type's own shared method.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo

#Region "Collection"

  <Serializable, Description("A collection of Order Payor Audit objects"), ListBindable(True), Bindable(True)> _
  Public Class OrderPayorAudits
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderPayorAudits

#Region "Construction"

    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId as string, ByVal OrgUnitId as string)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The default name applies only when Name is still empty, so a name passed to the (Name,
    ''' ParentObject) constructor is kept. _ListInterface is set here, and InitializeSchema names
    ''' its schema from _ListInterface.FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "OrderPayorAudits"
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      _ListInterface = GetType(API.OrderInfo.IOrderPayorAudits)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.OrderInfo.IOrderPayorAudit)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#End Region

#Region "Collection Interface"

    ''' <summary>
    ''' An index out of range returns Nothing instead of throwing. For example, with three items,
    ''' indexes -1 and 3 both give Nothing, while 0 through 2 return items. VB's non-short-circuit
    ''' And evaluates both comparisons, which does no harm here.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderPayorAudit Implements API.OrderInfo.IOrderPayorAudits.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then Return Items(nIndex)
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' The filter is reset first so that criteria from earlier fills are not combined with this
    ''' one. The id is added as text, so 42 becomes "42". Shadows hides the base Fill overloads when
    ''' the call is made through this type.
    ''' </summary>
    Public Overridable Shadows Sub Fill(ByVal OrderPayorAuditId As Long)
      Filter.Reset()
      Filter.Add("OrderPayorAuditId", CType(OrderPayorAuditId, String))
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' Reports the last index after adding. For example, adding to an empty collection makes Count
    ''' 1, and 0 is returned.
    ''' </summary>
    Public Function Add(ByVal Item As API.OrderInfo.IOrderPayorAudit) As Integer Implements API.OrderInfo.IOrderPayorAudits.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.OrderInfo.IOrderPayorAudit Implements API.OrderInfo.IOrderPayorAudits.AddNew
      Return MyBase.AddNew 
    End Function

    ''' <summary>
    ''' Unlike AddNew, which passes MyBase.AddNew straight through, this builds the object with
    ''' BaseCreateNew and sets IsNewObjectFlag itself before returning it as the item interface.
    ''' </summary>
    Public Function CreateNew() As API.OrderInfo.IOrderPayorAudit Implements API.OrderInfo.IOrderPayorAudits.CreateNew
      Dim o As IBusinessObject = BaseCreateNew
      o.IsNewObjectFlag = True
      Return CType(o, API.OrderInfo.IOrderPayorAudit)
    End Function

    Public Shadows Sub Remove(ByVal Item As API.OrderInfo.IOrderPayorAudit) Implements API.OrderInfo.IOrderPayorAudits.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

    ''' <summary>
    ''' Each property info pairs a Name, which the item's Getter and Setter look up, with a database
    ''' column and validation settings. The finished schema is registered only at the end, after
    ''' every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim sp As ISchema

      sp = New Schema()
      sp.Name = _ListInterface.FullName
      sp.ItemCaption = "Order Payor Audit"
      sp.TableName = "ORD_PAYOR_AUDIT"
      sp.UsePrimarySearchGroup = "False"
      sp.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The key is auto-numbered, sits at key position 1, is read-only on update and is limited to
      ' the range 0 to 999999999999 (twelve digits).
      dim idp as New LongValuePropertyInfo
      With idp
       .Name = "OrderPayorAuditId"
       .ColumnName = "ORD_PAYOR_AUDIT_ID"
       .Type = GetType(Long)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Sales Tax ID"
       .Description = "This value property displays the order payor audit id"
       .IsValueType = True
       .IsAutoNumbered = True
       .IsRequired = True
       .IsReadOnly.OnUpdate = True
       .KeyPosition = 1
       .MinValue = 0
       .MaxValue = 999999999999
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "NUMERIC_ID"
      End With
      sp.Add(idp)

      Dim p As New StringValuePropertyInfo
      With p
       .Name = "OriginalPayorMasterCustomerId"
       .ColumnName = "ORIGINAL_PAYOR_MASTER_CUSTOMER_ID"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Original Payor Customer Id"
       .Description = "Original Payor Master Customer Id"
       .IsValueType = True
       .IsRequired = True
       ' Master customer ids take their maximum length from a runtime parameter rather than a
       ' constant. They are set for uppercase and for left padding with '0'.
       .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
       .Capitalization = CapitalizationRuleEnum.Uppercase
       .PaddingDirection = StringPaddingDirectionEnum.Left
       .PaddingCharacter = "0"c
       .PaddingPrefix = ""
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "CUSTOMER_ID"
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "OriginalPayorSubCustomerId"
       .ColumnName = "ORIGINAL_PAYOR_SUB_CUSTOMER_ID"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Original Payor Sub Customer Id"
       .Description = "Original Payor Sub Customer Id"
       .IsValueType = True
       .IsRequired = True
       ' Sub customer ids are capped at 5 characters and, unlike master ids, have no
       ' capitalization or padding rule.
       .MaxLength = 5
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "SUB_SEQUENCE"
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "NewPayorMasterCustomerId"
       .ColumnName = "NEW_PAYOR_MASTER_CUSTOMER_ID"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "New Payor Customer Id"
       .Description = "New Payor Master Customer Id"
       .IsValueType = True
       .IsRequired = True
       .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
       .Capitalization = CapitalizationRuleEnum.Uppercase
       .PaddingDirection = StringPaddingDirectionEnum.Left
       .PaddingCharacter = "0"c
       .PaddingPrefix = ""
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "CUSTOMER_ID"
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "NewPayorSubCustomerId"
       .ColumnName = "NEW_PAYOR_SUB_CUSTOMER_ID"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "New Payor Sub Customer Id"
       .Description = "New Payor Sub Customer Id"
       .IsValueType = True
       .IsRequired = True
       .MaxLength = 5
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "SUB_SEQUENCE"
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "ReceiptNumber"
       .ColumnName = "RECEIPT_NO"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Receipt Number"
       .Description = "Receipt Number"
       .IsValueType = True
       .IsRequired = True
       ' The receipt number is held as a string of up to 9 characters, although its TypeRef is
       ' NUMERIC_ID.
       .MaxLength = 9
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "NUMERIC_ID"
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "AddedBy"
       ' Stored in the ADDOPER column; the item exposes it read-only.
       .ColumnName = "ADDOPER"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Added By"
       .Description = "Added By"
       .IsValueType = True
       .IsRequired = True
       .MaxLength = 20
       .Capitalization = CapitalizationRuleEnum.Uppercase
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "USER_ID"
      End With
      sp.Add(p)

      Dim dp As New DateValuePropertyInfo
      With dp
       .Name = "AddedOn"
       .ColumnName = "ADDDATE"
       .Type = GetType(DateTime)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Added On"
       .Description = "Added On"
       .IsValueType = True
       .IsRequired = True
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "datetime"
      End With
      sp.Add(dp)

      p = New StringValuePropertyInfo
      With p
       .Name = "ConcurrencyId"
       .ColumnName = "CONCURRENCY_ID"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Concurrency Id"
       .Description = "Concurrency Id"
       .IsValueType = True
       .IsRequired = True
       .MaxLength = 9
       .AccessModifier = AccessModifiers.Public
       .TypeRef = "CONCURRENCY_ID"
      End With
      sp.Add(p)

      ' This relationship property has no ColumnName. It links the two original payor id
      ' properties to a customer's MasterCustomerId and SubCustomerId, with values flowing from
      ' this parent. MinOccurs 0 and MaxOccurs 1 make it an optional single customer.
      Dim lp As New ListPropertyInfo
      With lp
       .Name = "OriginalPayor"
       .Type = GetType(API.CustomerInfo.ICustomer)
       .PropertyType = PropertyTypeEnum.RowObjectProperty
       .Caption = "Original Payor"
       .Description = "Original Payor"
       .IsValueType = False
       .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
       .Relationship.MinOccurs = 0
       .Relationship.MaxOccurs = 1
       .Relationship.Add(New RelationshipPair("OriginalPayorMasterCustomerId","MasterCustomerId",True,ValuePropogationFlags.FromParent))
       .Relationship.Add(New RelationshipPair("OriginalPayorSubCustomerId","SubCustomerId",True,ValuePropogationFlags.FromParent))
       .Relationship.RelationshipType = RelationshipTypeEnum.Fill
       .AccessModifier = AccessModifiers.Public
      End With
      sp.Add(lp)

      ' Built the same way as OriginalPayor but keyed on the two new payor ids; both relationships
      ' target the same customer collection interface.
      lp = New ListPropertyInfo
      With lp
       .Name = "NewPayor"
       .Type = GetType(API.CustomerInfo.ICustomer)
       .PropertyType = PropertyTypeEnum.RowObjectProperty
       .Caption = "New Payor"
       .Description = "New Payor"
       .IsValueType = False
       .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
       .Relationship.MinOccurs = 0
       .Relationship.MaxOccurs = 1
       .Relationship.Add(New RelationshipPair("NewPayorMasterCustomerId","MasterCustomerId",True,ValuePropogationFlags.FromParent))
       .Relationship.Add(New RelationshipPair("NewPayorSubCustomerId","SubCustomerId",True,ValuePropogationFlags.FromParent))
       .Relationship.RelationshipType = RelationshipTypeEnum.Fill
       .AccessModifier = AccessModifiers.Public
      End With
      sp.Add(lp)

      ' These two name properties have no ColumnName and are not required, so they map to no table
      ' column; the item returns its own Friend fields for them.
      p = New StringValuePropertyInfo
      With p
       .Name = "OriginalPayorName"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "Original Payor Name"
       .Description = "This transient property displays last first name of original payor."
       .IsValueType = True
       .AccessModifier = AccessModifiers.Public
      End With
      sp.Add(p)

      p = New StringValuePropertyInfo
      With p
       .Name = "NewPayorName"
       .Type = GetType(String)
       .PropertyType = PropertyTypeEnum.DataProperty
       .Caption = "New Payor Name"
       .Description = "This transient property displays last first name of newl payor."
       .IsValueType = True
       .AccessModifier = AccessModifiers.Public
      End With
      sp.Add(p)

      Schemas.Add(sp)

    End Sub

    ''' <summary>
    ''' Resolves the concrete item type and looks for a public shared PropertyDescriptors on it,
    ''' including inherited ones through FlattenHierarchy. If none exists, it falls back to the
    ''' standard TypeDescriptor list, which is neither filtered by Bindable nor sorted.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderPayorAudit))
      Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      ' A shared method is invoked with no instance and no arguments; the Object it returns is
      ' passed back as the descriptor collection.
      Return m.Invoke(Nothing, Nothing)
    End Function

  End Class

#End Region

End Namespace
