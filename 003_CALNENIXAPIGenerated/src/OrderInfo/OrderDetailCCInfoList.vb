' Holds the order-line credit-card records as a typed collection and describes their columns. The
' constructors hand their arguments to BusinessObjectCollection. InitializeClass records the list
' and item interfaces and the types App.GetAPITypeForInterface returns for them. InitializeSchema
' then builds one Schema: columns of ORDER_DETAIL_CC_INFO, links to the order detail and the card
' profile, and properties with no column. InitializeSchema reads _ListInterface, so
' InitializeClass must have run first. Fill narrows a load to one order line, and the typed Add,
' AddNew, CreateNew, Remove and Item members cast between the base collection and
' IOrderDetailCCInfo.
Imports CALNENIX.API.Core
Imports CALNENIX.Utils

Namespace OrderInfo
  ''' <summary>
  ''' Serializable pairs with the SerializationInfo constructor below, and the Bindable and
  ''' ListBindable attributes mark the list for use as a data-binding source.
  ''' </summary>
  <System.Serializable()> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of OrderDetailCCInfo objects.")> _
  <System.ComponentModel.ListBindable(True)> _
  Public Class OrderDetailCCInfoList : Inherits BusinessObjectCollection : Implements API.OrderInfo.IOrderDetailCCInfoList


#Region "Constructors"
    ''' <summary>
    ''' Parameterless form; everything else, including Name, is left to the base constructor and to
    ''' InitializeClass.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation-unit identifiers straight to the base collection;
    ''' nothing here checks them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' The Name passed here goes to the base; InitializeClass substitutes "OrderDetailCCInfoList"
    ''' only when Name is still zero-length.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization path: the list is rebuilt from the SerializationInfo by the base
    ''' constructor, with no extra state added in this class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Schema Initialization"
    ''' <summary>
    ''' Sets the identity that InitializeSchema and the typed members rely on; _ListInterface must
    ''' be set before InitializeSchema runs, because that method reads _ListInterface.FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      If Name.Length = 0 Then Name = "OrderDetailCCInfoList"

      CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo

      _ListInterface = GetType(API.OrderInfo.IOrderDetailCCInfoList)
      ' The concrete classes are not named in this file; the collection keeps whatever type
      ' App.GetAPITypeForInterface returns for each interface.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.OrderInfo.IOrderDetailCCInfo)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region "Indexer"

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of raising, e.g. with three items, indexes 3 and
    ''' -1 both yield Nothing while 0 to 2 are cast from the base item.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDetailCCInfo Implements API.OrderInfo.IOrderDetailCCInfoList.Item
      Get
        ' And evaluates both comparisons, which is harmless here since neither has side effects;
        ' the bounds are 0 inclusive to Items.Count exclusive.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderDetailCCInfo)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Value Retrieval"

#End Region

#Region "Fill Methods"

    ''' <summary>
    ''' The two filter entries are the schema's key columns, OrderNumber at KeyPosition 1 and
    ''' OrderLineNumber at KeyPosition 2, so a call asks for the card rows of exactly one order
    ''' line.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
      ' Reset comes before the Adds so that criteria from an earlier Fill are not carried into
      ' this one.
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      Filter.Add("OrderLineNumber", OrderLineNumber)

      ' Loading itself is done by the inherited parameterless Fill using the filter just built.
      Fill()
    End Sub


#End Region

#Region "Add / New / Remove Methods"

    ''' <summary>
    ''' The returned index is Me.Count - 1 taken after the base Add, so adding to an empty list
    ''' returns 0 and adding a fourth item returns 3.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.OrderInfo.IOrderDetailCCInfo) As Integer Implements API.OrderInfo.IOrderDetailCCInfoList.Add

      MyBase.Add(Item)
      Return Me.Count - 1

    End Function

    ''' <summary>
    ''' DirectCast raises InvalidCastException if the object the base creates does not implement
    ''' IOrderDetailCCInfo.
    ''' </summary>
    Public Overloads Function AddNew() As API.OrderInfo.IOrderDetailCCInfo Implements API.OrderInfo.IOrderDetailCCInfoList.AddNew

      Return DirectCast(MyBase.AddNew(), API.OrderInfo.IOrderDetailCCInfo)

    End Function

    ''' <summary>
    ''' Unlike AddNew, no Add is called here; the object from BaseCreateNew is marked with
    ''' IsNewObjectFlag before it is cast and returned.
    ''' </summary>
    Public Function CreateNew() As API.OrderInfo.IOrderDetailCCInfo Implements API.OrderInfo.IOrderDetailCCInfoList.CreateNew

      Dim Item As IBusinessObject

      Item = MyBase.BaseCreateNew
      Item.IsNewObjectFlag = True

      Return CType(Item, API.OrderInfo.IOrderDetailCCInfo)

    End Function

    ''' <summary>
    ''' Typed wrapper so callers holding the interface can remove without casting; the work is done
    ''' by the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderDetailCCInfo) Implements API.OrderInfo.IOrderDetailCCInfoList.Remove

      MyBase.Remove(Item)

    End Sub

#End Region

#Region "Filter Operators"

#End Region

#Region "Expression Evaluators"

#End Region

#Region "Events"
#End Region

#Region "System.Collections.IEnumerable Implementation"
#End Region

#Region "System.Data.IDataReader Methods"
#End Region

    ''' <summary>
    ''' Builds the single schema for this list, one property-info object per property, each added in
    ''' order before the schema is registered in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()


      'Define Schema
      Dim Schema As ISchema = New Schema
      ' These locals are reused: each block assigns a fresh instance before setting it up, so
      ' every Schema.Add receives a distinct object.
      Dim StringProperty As StringValuePropertyInfo
      Dim DateProperty As DateValuePropertyInfo
      Dim LongProperty As LongValuePropertyInfo
      Dim ListProperty As ListPropertyInfo
      Dim CodeProperty As CodePropertyInfo
      Dim ObjectValueProperty As ObjectValuePropertyInfo
      Dim BooleanProperty As BooleanValuePropertyInfo
      Dim IntegerProperty As IntegerValuePropertyInfo

      'Schema Definition
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Order Detail CC Info"
      ' Properties below that set a ColumnName map to columns of this table; DatabaseObjectType
      ' marks it as a table rather than another kind of database object.
      Schema.TableName = "ORDER_DETAIL_CC_INFO"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Value Properties Definition
      StringProperty = New StringValuePropertyInfo
      ' First half of the composite key; at most 10 characters, with padding side, character and
      ' prefix recorded for the framework to apply.
      With StringProperty
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "ORDER_NO"
      End With
      Schema.Add(StringProperty)

      IntegerProperty = New IntegerValuePropertyInfo
      ' Second key part; the allowed range is -999 to 999, and Fill filters on this together with
      ' OrderNumber.
      With IntegerProperty
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "numeric"
      End With
      Schema.Add(IntegerProperty)

      StringProperty = New StringValuePropertyInfo
      ' Creator stamp, required and stored uppercase in at most 20 characters; it shares the
      ' USER_ID type reference with ChangedBy.
      With StringProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      Schema.Add(StringProperty)

      DateProperty = New DateValuePropertyInfo
      ' Unlike AddedBy, the creation date is not marked required.
      With DateProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      Schema.Add(DateProperty)


      StringProperty = New StringValuePropertyInfo
      ' Same shape as AddedBy but not required, since a record need not have been modified yet.
      With StringProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "USER_ID"
      End With
      Schema.Add(StringProperty)

      DateProperty = New DateValuePropertyInfo
      With DateProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "datetime"
      End With
      Schema.Add(DateProperty)

      LongProperty = New LongValuePropertyInfo
      ' The upper bound 999,999,999,999 is beyond Integer's 2,147,483,647, which is why this is a
      ' Long property.
      With LongProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(LongProperty)

      LongProperty = New LongValuePropertyInfo
      ' Required and read-only on update, so the profile is fixed once the row exists; it is also
      ' the only pair in the CustomerCreditCardProfile relationship below.
      With LongProperty
        .Name = "CustomerCreditCardProfileId"
        .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Customer Credit Card Profile Id"
        .Description = "This value property displays the CustomerCreditCardProfile ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.Private
        .TypeRef = "numeric"
      End With
      Schema.Add(LongProperty)

      CodeProperty = New CodePropertyInfo
      ' Code property whose values come from Core.ReceiptTypeList, loaded at high fill priority;
      ' it is required and cannot change on update.
      With CodeProperty
        .Name = "ReceiptTypeCode"
        .ColumnName = "RECEIPT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.ReceiptTypeList)
        .Caption = "Receipt Type"
        .Description = "This code property displays the Receipt Type code."
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.High
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.Private

        'Parameters
        .Parameters.Add(New CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
        ' Both parameters pass "Y" for a flag column, so the code list is narrowed by
        ' CREDIT_CARD_RECEIPT_FLAG and ACTIVE_FLAG together.
        .Parameters.Add(New CodeParameter("ACTIVE_FLAG", "Y", False))


      End With
      Schema.Add(CodeProperty)

      ListProperty = New ListPropertyInfo
      ' Links each row to at most one order detail (MinOccurs 0, MaxOccurs 1) by matching both key
      ' parts to the same-named properties of IOrderDetails.
      With ListProperty
        .Name = "OrderDetail"
        .Type = GetType(API.OrderInfo.IOrderDetail)
        .PropertyType = Enumerations.PropertyTypeEnum.StandardListProperty
        .Caption = "Order Detail"
        .Description = "This list property displays the order detail."
        .IsValueType = False

        'Relationship Pairs
        .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The pair order mirrors the key positions, OrderNumber then OrderLineNumber, each set
        ' with UpdateOnPropogate.
        .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.UpdateOnPropogate))
        .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.UpdateOnPropogate))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(ListProperty)

      ListProperty = New ListPropertyInfo
      With ListProperty
        ' Same pattern as OrderDetail, but joined on the single CustomerCreditCardProfileId value
        ' to at most one profile.
        .Name = "CustomerCreditCardProfile"
        .Type = GetType(API.CustomerInfo.ICustomerCreditCardProfile)
        .PropertyType = Enumerations.PropertyTypeEnum.StandardListProperty
        .Caption = "Customer Credit Card Profile"
        .Description = "This list property displays the customer credit card profile."
        .IsValueType = False

        'Relationship Pairs
        .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerCreditCardProfiles)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("CustomerCreditCardProfileId", "CustomerCreditCardProfileId", True, Enumerations.ValuePropogationFlags.UpdateOnPropogate))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(ListProperty)


      ' No ColumnName is set here or on any property after it, unlike the value properties above;
      ' their descriptions call them transient.
      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCReference"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Credit Card Number"
        .Description = "This transient property displays the credit card number."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      DateProperty = New DateValuePropertyInfo
      With DateProperty
        .Name = "CCExpirationDate"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Expiration"
        .Description = "This transient property displays the credit card's expiration date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(DateProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCName"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Name"
        .Description = "This transient property displays the credit card name."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCPostalCode"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Postal Code"
        .Description = "This transient property displays the postal code associated with the credit card."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCAddress1"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Address"
        .Description = "This trasient property displays the address associated with the credit card."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCCity"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "City"
        .Description = "This trasient property displays the city associated with the credit card."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCState"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "State"
        .Description = "This trasient property displays the state associated with the credit card."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "CCCountryCode"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Country"
        .Description = "This trasient property displays the country code associated with the credit card."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        .Name = "Cvv2Number"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Security Number"
        .Description = "This trasient property displays the security number."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        ' Shares the "Credit Card Number" caption with CCReference but is a separate property with
        ' its own name.
        .Name = "CCReferenceDecrypted"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Credit Card Number"
        .Description = "This transient property displays the decrypted credit card number."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      StringProperty = New StringValuePropertyInfo
      With StringProperty
        ' Like the other card fields, only name, type and caption are set, with no length limit.
        .Name = "PartialCCAccountNumber"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Partial CC Account Number"
        .Description = "This trasient property displays the partial credit card account number."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(StringProperty)

      DateProperty = New DateValuePropertyInfo
      With DateProperty
        .Name = "CCStartDate"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "CC Start Date"
        .Description = "This trasient property displays the credit card start date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(DateProperty)

      ' No MinValue or MaxValue is set, unlike OrderLineNumber.
      IntegerProperty = New IntegerValuePropertyInfo
      With IntegerProperty
        .Name = "CCIssuerNumber"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Issuer Number"
        .Description = "This trasient property displays the credit card issuer number."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(IntegerProperty)

      ' Holds an IARReceiptType object, not a scalar, although IsValueType is True as for the
      ' other value properties.
      ObjectValueProperty = New ObjectValuePropertyInfo
      With ObjectValueProperty
        .Name = "ReceiptTypeInfo"
        .Type = GetType(API.AccountingInfo.IARReceiptType)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Receipt Type Info"
        .Description = "This transient property displays the Receipt Type Info."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(ObjectValueProperty)

      ' Typed as Core.ICodeList, whereas the ReceiptTypeCode column above is typed as
      ' Core.ReceiptTypeList.
      ObjectValueProperty = New ObjectValuePropertyInfo
      With ObjectValueProperty
        .Name = "ReceiptTypeCodeList"
        .Type = GetType(Core.ICodeList)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "List of receipt Types"
        .Description = "This transient property displays the receipt type code list."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(ObjectValueProperty)

      ' Declared only as schema entries; nothing in this class reads SkipValidation or
      ' PreventRecursion.
      BooleanProperty = New BooleanValuePropertyInfo
      With BooleanProperty
        .Name = "SkipValidation"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Skip Validation"
        .Description = "This transient property displays the skip validation value."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(BooleanProperty)

      BooleanProperty = New BooleanValuePropertyInfo
      With BooleanProperty
        .Name = "PreventRecursion"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Prevent Recursion"
        .Description = "PreventRecursion"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Private
      End With
      Schema.Add(BooleanProperty)

      'Add the schema to the collection of schemas
      Schemas.Add(Schema)

    End Sub



    ''' <summary>
    ''' Gives binding code the item's property descriptors without an instance: it resolves the
    ''' concrete item type and prefers that type's own public shared PropertyDescriptors method.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim DescriptorMethod As System.Reflection.MethodInfo
      Dim ItemType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailCCInfo))
      ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
      ' item type be found as well.
      DescriptorMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If DescriptorMethod Is Nothing Then
        ' When the item type has no such method, the descriptors come from the standard
        ' TypeDescriptor reflection over that type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      End If
      ' Both Invoke arguments are Nothing because the method is shared and takes no parameters;
      ' its result is cast to PropertyDescriptorCollection.
      Return CType(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

  End Class
End Namespace
