' Declares the storage schema for the booth contact collection. One Schema is built, named after
' the list interface and bound to table ORDER_XBT_BOOTH_CONTACT. Each stored property maps a
' property name to a column with its type, caption and checks: required flags, lengths, ranges,
' padding, capitalization and an email pattern. A code property, an association to order details
' and two transient properties without columns follow. The schema is registered in Schemas only
' after all entries are added. The shared PropertyDescriptors function finds descriptors for the
' runtime item type through reflection.
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
Partial Public Class OrderExhibitionBoothContacts

#Region " Schema Definitions "

  ''' <summary>
  ''' Initialize the class with schema and metadata.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim addedByInfo As StringValuePropertyInfo
    Dim addedOnInfo As DateValuePropertyInfo
    Dim changedByInfo As StringValuePropertyInfo
    Dim changedOnInfo As DateValuePropertyInfo
    Dim concurrencyIdInfo As LongValuePropertyInfo
    Dim contactCodeInfo As CodePropertyInfo
    Dim contactEmailInfo As StringValuePropertyInfo
    Dim contactFaxInfo As StringValuePropertyInfo
    Dim contactNameInfo As StringValuePropertyInfo
    Dim contactPhoneInfo As StringValuePropertyInfo
    Dim contactTypeInfo As StringValuePropertyInfo
    Dim contactTypeListInfo As ObjectValuePropertyInfo
    Dim mastCustSubCustIdInfo As StringValuePropertyInfo
    Dim masterCustomerIdInfo As StringValuePropertyInfo
    Dim orderDetailListInfo As ListPropertyInfo
    Dim boothContactIdInfo As LongValuePropertyInfo
    Dim orderLineNumberInfo As IntegerValuePropertyInfo
    Dim orderNumberInfo As StringValuePropertyInfo
    Dim subCustomerIdInfo As IntegerValuePropertyInfo
    Dim s As ISchema

    ' Schema for the Order Exhibition Booth Contact
    s = New Schema
    ' The schema is keyed by the list interface's full name. _ListInterface is set in
    ' InitializeClass, so calling this method first would leave it Nothing and fail here.
    s.Name = _ListInterface.FullName
    s.ItemCaption = "Order Exhibition Booth Contact"
    s.TableName = "ORDER_XBT_BOOTH_CONTACT"
    s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' This is the only entry with a KeyPosition, so it alone forms the key. IsAutoNumbered marks
    ' it as generated rather than supplied by the caller. Its Name is the one Fill filters on.
    boothContactIdInfo = New LongValuePropertyInfo
    With boothContactIdInfo
      .Name = "OrderExhibitionBoothContactId"
      .ColumnName = "ORDER_XBT_BOOTH_CONTACT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Booth Contact ID"
      .Description = "This value property displays the booth contact ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "NUMERIC_ID"
    End With
    s.Add(boothContactIdInfo)

    orderNumberInfo = New StringValuePropertyInfo
    With orderNumberInfo
      .Name = "OrderNumber"
      .ColumnName = "ORDER_NO"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 10
      ' Prefix padding with '0' and a padding prefix of "1" are declared together within the
      ' 10-character limit. How they combine is left to the framework's padding handling.
      .PaddingDirection = StringPaddingDirectionEnum.Prefix
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "ORDER_NO"
    End With
    s.Add(orderNumberInfo)

    orderLineNumberInfo = New IntegerValuePropertyInfo
    With orderLineNumberInfo
      .Name = "OrderLineNumber"
      .ColumnName = "ORDER_LINE_NO"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Line"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      ' The line number range is symmetric, so negative values down to -999 pass the range check
      ' as well as positive ones up to 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "numeric"
    End With
    s.Add(orderLineNumberInfo)

    contactNameInfo = New StringValuePropertyInfo
    With contactNameInfo
      .Name = "ContactName"
      .ColumnName = "CONTACT_NAME"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Contact"
      .Description = "This value property displays the contact's name."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 80
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "varchar"
    End With
    s.Add(contactNameInfo)

    contactEmailInfo = New StringValuePropertyInfo
    With contactEmailInfo
      .Name = "ContactEmail"
      .ColumnName = "CONTACT_EMAIL"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Email"
      .Description = "This value property displays the contact's email."
      .IsValueType = True
      .MaxLength = 100
      .ValidationExpression = "^.+@[\w-]+\.\w+"
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "EMAIL_ADDRESS"
    End With
    s.Add(contactEmailInfo)

    contactFaxInfo = New StringValuePropertyInfo
    With contactFaxInfo
      .Name = "ContactFax"
      .ColumnName = "CONTACT_FAX"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Fax"
      .Description = "This value property displays the contact's fax."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "varchar"
    End With
    s.Add(contactFaxInfo)

    contactPhoneInfo = New StringValuePropertyInfo
    With contactPhoneInfo
      .Name = "ContactPhone"
      .ColumnName = "CONTACT_PHONE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Phone"
      .Description = "This value property displays the contact's phone number."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "varchar"
    End With
    s.Add(contactPhoneInfo)

    addedByInfo = New StringValuePropertyInfo
    With addedByInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      ' AddedBy is required but AddedOn below is not, so a record can pass with the creator set
      ' and no creation date.
      .IsRequired = True
      .MaxLength = 20
      ' User ids are stored uppercase under a 20-character limit. The same rule is repeated for
      ' ChangedBy.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "USER_ID"
    End With
    s.Add(addedByInfo)

    addedOnInfo = New DateValuePropertyInfo
    With addedOnInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Added on"
      .Description = "This value property displays the date the record was created."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "datetime"
    End With
    s.Add(addedOnInfo)

    changedByInfo = New StringValuePropertyInfo
    With changedByInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "USER_ID"
    End With
    s.Add(changedByInfo)

    changedOnInfo = New DateValuePropertyInfo
    With changedOnInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "datetime"
    End With
    s.Add(changedOnInfo)

    concurrencyIdInfo = New LongValuePropertyInfo
    With concurrencyIdInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      ' ConcurrencyId shares the key's 0 to 999999999999 range but is neither required nor
      ' auto-numbered here.
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "CONCURRENCY_ID"
    End With
    s.Add(concurrencyIdInfo)

    contactTypeInfo = New StringValuePropertyInfo
    With contactTypeInfo
      .Name = "ContactType"
      .ColumnName = "CONTACT_TYPE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Contact Type"
      .Description = "This value property displays the contact type."
      .IsValueType = True
      .IsRequired = True
      ' ContactType is required and uppercased but, unlike the other strings, has no MaxLength
      ' set.
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "CODE_CODE"
    End With
    s.Add(contactTypeInfo)

    masterCustomerIdInfo = New StringValuePropertyInfo
    With masterCustomerIdInfo
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Master Customer Id"
      .Description = "This property displays Master Customer ID for the contact."
      .IsValueType = True
      ' The maximum length comes from the application's runtime parameters rather than a constant,
      ' so the customer id width follows configuration.
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = StringPaddingDirectionEnum.Prefix
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "CUSTOMER_ID"
    End With
    s.Add(masterCustomerIdInfo)

    subCustomerIdInfo = New IntegerValuePropertyInfo
    With subCustomerIdInfo
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Sub Customer Id"
      .Description = "This property displays Sub Customer ID for the contact."
      .IsValueType = True
      ' SubCustomerId defaults to 0 and is the only entry here with a DefaultValue.
      .DefaultValue = 0
      .AccessModifier = AccessModifiers.Internal
      .TypeRef = "SUB_SEQUENCE"
    End With
    s.Add(subCustomerIdInfo)

    ' The code property is typed as the BoothContactCodeList class and uses
    ' PropertyTypeEnum.CodeProperty, not ValueProperty. Unlike the value properties, it sets no
    ' TypeRef.
    contactCodeInfo = New CodePropertyInfo
    With contactCodeInfo
      .Name = "ContactCode"
      .ColumnName = "CONTACT_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(BoothContactCodeList)
      .Caption = "Relationship"
      .Description = "This code property displays the Contact code."
      .IsRequired = True
      .AccessModifier = AccessModifiers.Internal
    End With
    s.Add(contactCodeInfo)

    orderDetailListInfo = New ListPropertyInfo
    With orderDetailListInfo
      .Name = "OrderDetailInfo"
      .Type = GetType(IOrderDetail)
      .PropertyType = PropertyTypeEnum.ListProperty
      .Caption = "Order Detail Information"
      .Description = "This list property displays the order detail information."
      .IsValueType = False
      ' Order details are linked as an association of zero or one IOrderDetails entry. Rows match
      ' on both OrderNumber and OrderLineNumber, whose names must equal the value properties
      ' declared above.
      .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.Default))
      .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.Default))
      .Relationship.RelationshipType = RelationshipTypeEnum.Association
      .AccessModifier = AccessModifiers.Internal
    End With
    s.Add(orderDetailListInfo)

    ' Transient (Derived) Values
    contactTypeListInfo = New ObjectValuePropertyInfo
    With contactTypeListInfo
      .Name = "ContactTypeList"
      .Type = GetType(ICodeList)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Contact Type"
      .Description = "This transient property displays the contact type list."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Internal
    End With
    s.Add(contactTypeListInfo)

    mastCustSubCustIdInfo = New StringValuePropertyInfo
    With mastCustSubCustIdInfo
      .Name = "MastCustSubCustID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.ValueProperty
      .Caption = "Customer ID"
      .Description = "This transient property displays the master customer id and sub customer id concate with '-'."
      .IsValueType = True
      .AccessModifier = AccessModifiers.Internal
    End With
    s.Add(mastCustSubCustIdInfo)

    ' The completed schema is added to Schemas only once, after every property entry has been
    ' attached.
    Schemas.Add(s)
  End Sub

#End Region

#Region " Business Methods "

  ''' <summary>
  ''' Returns a collection of property descriptors for this class.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' The concrete item type is resolved from the interface so that descriptors reflect the
    ' runtime implementation.
    Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IOrderExhibitionBoothContact))
    ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
    ' item type be found too.
    Dim m As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)
    If m Is Nothing Then
      ' When the item type exposes no such method, the standard TypeDescriptor properties of that
      ' type are returned instead.
      Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Else
      ' The method is static, so it is invoked with no target and no arguments, and its result is
      ' cast to the descriptor collection.
      Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

#End Region

End Class

End Namespace
