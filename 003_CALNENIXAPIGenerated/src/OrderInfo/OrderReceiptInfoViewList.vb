' Describes the view ORD_RECEIPT_INFO_VW as a typed list: the items live in
' BusinessObjectCollection, and this class casts what the base returns to IOrderReceiptInfoView.
' InitializeClass sets the name, the namespace and four type fields, looking up the concrete list
' and item types through [Global].App. InitializeSchema then builds one Schema of 49 column
' entries, keyed by the list interface's full name, and hands it to Schemas. The typed members are
' thin wrappers that only check an index, cast a result, or mark a new object. The shared
' PropertyDescriptors looks up the item type again and asks it for descriptors by reflection,
' falling back to TypeDescriptor.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace OrderInfo

    ''' <summary>
    ''' A typed collection of IOrderReceiptInfoView items over the view ORD_RECEIPT_INFO_VW. It adds
    ''' no fields; the typed members delegate to BusinessObjectCollection, and InitializeSchema
    ''' describes the view's columns.
    ''' </summary>
    <Serializable>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Order Receipt Info View objects")>
    Public Class OrderReceiptInfoViewList
        Inherits BusinessObjectCollection
        Implements API.OrderInfo.IOrderReceiptInfoViewList

        ''' <summary>
        ''' The body is empty, but VB still calls the base parameterless constructor first, so
        ''' whatever the base does there applies to this list too.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Both values go to the base unchanged. This class keeps no copy of either and reads
        ''' neither anywhere else.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Name and ParentObject go to the base untouched. This class never reads ParentObject
        ''' itself.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor. This class declares no fields of its own, so all state
        ''' comes from the base.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' For ISerializable types the runtime finds this constructor by its exact parameter
            ' list. Renaming the parameters is harmless, but changing their types or count stops
            ' this class from being deserialized.
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the name, the namespace, and the list and item types that InitializeSchema and the
        ''' typed members rely on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name applies only when the name is empty, so a name already set through
            ' the base is kept.
            If Me.Name.Length = 0 Then
                ' The default matches the class name. Name must not be Nothing when the test above
                ' runs, because Length is read on it.
                Me.Name = "OrderReceiptInfoViewList"
            End If

            ' Places the list under OrderInfo, matching the namespace of the interfaces used
            ' below.
            CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo

            ' The interfaces are fixed here, while the concrete list and item types are looked up
            ' through the application. Casts to IOrderReceiptInfoView elsewhere hold only if the
            ' mapped item type implements it.
            Me._ListInterface = GetType(API.OrderInfo.IOrderReceiptInfoViewList)
            ' _ListType is whatever the application maps the list interface to, so it may be a
            ' class other than OrderReceiptInfoViewList. This method does not compare the two.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

            ' This is the interface that Item, AddNew and CreateNew cast their results to, so the
            ' field and those return types name the same interface.
            Me._ItemInterface = GetType(API.OrderInfo.IOrderReceiptInfoView)
            ' _ItemType is set again on each run of this method for this instance. Nothing in this
            ' class reads it back.
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Shadows, not Overrides. The range check and typed result apply only through a reference
        ''' of this class; a BusinessObjectCollection reference reaches the base Item.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As API.OrderInfo.IOrderReceiptInfoView
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With 3 items, 0 to 2
                ' return an item, while -1 and 3 return Nothing. Both sides of And are always
                ' evaluated, and neither side can fail.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' The bound is checked against Items.Count, but the element is read through
                    ' the base Item, so both must index the same sequence for the check to hold.
                    ' An element that does not implement IOrderReceiptInfoView makes CType throw
                    ' InvalidCastException, and a Nothing element comes back as Nothing.
                    Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderReceiptInfoView)
                End If
                ' Callers must test the result for Nothing before using it, because an index below
                ' zero or past the end raises no exception here.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The Implements clause binds this method to the interface's Add, so code holding an
        ''' IOrderReceiptInfoViewList reaches it too. Example: with two items, the base appends a
        ''' third, Count becomes 3 and the method returns 2.
        ''' </summary>
        Public Function Add(Item As API.OrderInfo.IOrderReceiptInfoView) As Integer Implements API.OrderInfo.IOrderReceiptInfoViewList.Add
            ' The item goes to the base exactly as received, with no type check and no Nothing
            ' check in this method.
            MyBase.Add(Item)
            ' The index is taken from Count after the add, so it is the new item's position only
            ' when the base Add appends. Adding to an empty list returns 0.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Implements makes this the interface's AddNew as well, so interface callers get the typed
        ''' result, while a base reference gets the base AddNew. A Nothing from the base comes back
        ''' as Nothing, because CType of Nothing to an interface yields Nothing.
        ''' </summary>
        Public Shadows Function AddNew() As API.OrderInfo.IOrderReceiptInfoView Implements API.OrderInfo.IOrderReceiptInfoViewList.AddNew
            ' The base result must implement IOrderReceiptInfoView, or CType throws
            ' InvalidCastException.
            Return CType(MyBase.AddNew(), API.OrderInfo.IOrderReceiptInfoView)
        End Function

        ''' <summary>
        ''' Code holding an IOrderReceiptInfoViewList also reaches this method through Implements,
        ''' so interface callers get the flag set below as well.
        ''' </summary>
        Public Shadows Function CreateNew() As API.OrderInfo.IOrderReceiptInfoView Implements API.OrderInfo.IOrderReceiptInfoViewList.CreateNew
            ' Unlike AddNew, the object created here is flagged as new. A call through a
            ' base-class reference does not reach this method, so there the flag is not set by
            ' this line.
            Dim _ReturnObj = MyBase.BaseCreateNew()
            ' _ReturnObj takes the declared return type of BaseCreateNew, which must expose
            ' IsNewObjectFlag. If BaseCreateNew returns Nothing, this assignment throws
            ' NullReferenceException. The flag is set before the cast, so the object the caller
            ' receives is already marked.
            _ReturnObj.IsNewObjectFlag = True
            ' If this cast throws InvalidCastException, the object has already been created and
            ' flagged but is never returned to the caller.
            Return CType(_ReturnObj, API.OrderInfo.IOrderReceiptInfoView)
        End Function

        ''' <summary>
        ''' Implements routes interface calls here as well. Direct callers can pass only
        ''' IOrderReceiptInfoView values, and a Nothing argument goes to the base as given.
        ''' </summary>
        Public Shadows Sub Remove(Item As API.OrderInfo.IOrderReceiptInfoView) Implements API.OrderInfo.IOrderReceiptInfoViewList.Remove
            ' The base Remove alone decides what happens to an item that is not in the list.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds a single schema covering every column of the view and adds it to Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A new Schema object is built on every call. Each run therefore passes a separate
            ' object to Schemas.Add instead of editing one built earlier.
            Dim _Schema As ISchema = New Core.Schema
            ' This reads _ListInterface, so InitializeClass must already have run; if
            ' _ListInterface is still Nothing, FullName throws NullReferenceException. The schema
            ' is keyed by the interface's full name, not by this class name.
            _Schema.Name = Me._ListInterface.FullName
            ' ItemCaption is display text for a single item. It is separate from the schema Name
            ' above, which holds the interface's full name.
            _Schema.ItemCaption = "Order Receipt Info View"
            _Schema.TableName = "ORD_RECEIPT_INFO_VW"
            ' Marked as a view, although the name is stored in TableName.
            _Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Declared as the base ValuePropertyInfo. Each type-specific member is set through a
            ' CType to the subclass created just above. If a column's subclass is changed without
            ' changing its casts, the cast throws InvalidCastException.
            Dim _PropInfo As ValuePropertyInfo

            ' Beginning of Schema

            _PropInfo = New StringValuePropertyInfo
            ' Inside the With block, members reached by a leading dot use the declared type
            ' ValuePropertyInfo. The type-specific settings are written as casts on _PropInfo,
            ' which is the same object as the With target.
            With _PropInfo
                ' ReceiptNumber is the first of the 49 entries this method adds.
                .Name = "ReceiptNumber"
                ' Name and ColumnName are identical in every entry of this schema. ColumnName is
                ' the column of ORD_RECEIPT_INFO_VW.
                .ColumnName = "ReceiptNumber"
                ' Type must agree with the info class created above: String for
                ' StringValuePropertyInfo, Date for DateValuePropertyInfo and Decimal for
                ' DecimalValuePropertyInfo, as every entry in this method keeps.
                .Type = GetType(String)
                ' All 49 entries use DataProperty. No other PropertyTypeEnum value appears in this
                ' schema.
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Receipt Number"
                .Description = "This value property displays the receipt number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                ' Every plain varchar column in this schema gets 8000. Only columns with their own
                ' type reference have tighter limits: Batch 10, Application 12, Comments 100.
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                ' AccessModifiers.None is set on every entry in this schema, with no exception.
                .AccessModifier = Enumerations.AccessModifiers.None
                ' varchar is the TypeRef of 39 of the 43 String entries. The other four name their
                ' own type (BATCH_ID, APPLICATION_CODE, COMMENTS_SHORT, CODE_CODE), and they are
                ' the only String entries whose MaxLength differs from 8000 or is not set.
                .TypeRef = "varchar"
            End With
            ' Properties go into the schema in the order they are written here.
            _Schema.Add(_PropInfo)

            ' Assigning a new object only repoints the variable. The object already passed to
            ' _Schema.Add is left as it was, so reusing _PropInfo for each entry is harmless.
            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "OrderNumber"
                .ColumnName = "OrderNumber"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Held as String like OrderNumber and ReceiptNumber. If line numbers are compared
                ' as text, "10" sorts before "9", so numeric ordering needs a conversion first.
                .Name = "OrderLineNumber"
                .ColumnName = "OrderLineNumber"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' A code held as plain varchar with no uppercase rule, like ReceiptTypeCode and
                ' ReceiptStatusCode.
                .Name = "TransactionTypeCode"
                .ColumnName = "TransactionTypeCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Txn Type"
                .Description = "This value property displays the transaction type code."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Batch is the fifth entry and the first whose TypeRef is not varchar.
                .Name = "Batch"
                .ColumnName = "Batch"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Batch"
                .Description = "This value property displays the batch."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                ' The limit here is 10, so a 10-character batch is the longest this schema allows.
                ' An 11-character one exceeds it.
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 10
                ' Batch, Application and ActualCurrencyCode are the only columns given the
                ' uppercase rule.
                CType(_PropInfo, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.None
                ' TypeRef names a domain type instead of varchar, and the 10-character limit goes
                ' with it.
                .TypeRef = "BATCH_ID"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' OrganizationId and OrganizationUnitId are set exactly like ReceiptNumber, apart
                ' from their name, caption and description.
                .Name = "OrganizationId"
                .ColumnName = "OrganizationId"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "OrganizationUnitId"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ReceiptTypeCode"
                .ColumnName = "ReceiptTypeCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Receipt Type"
                .Description = "This value property displays the receipt type code."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' CurrencyCode is plain varchar with the 8000 limit and no uppercase rule.
                ' ActualCurrencyCode, further down, gets the uppercase rule and the CODE_CODE type
                ' reference, so the two currency columns are described differently.
                .Name = "CurrencyCode"
                .ColumnName = "CurrencyCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Currency"
                .Description = "This value property displays the currency code."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Application is the second entry with both a named TypeRef and the uppercase
                ' rule. Its limit of 12 is set next to that TypeRef.
                .Name = "Application"
                .ColumnName = "Application"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 12
                CType(_PropInfo, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "APPLICATION_CODE"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ShipMasterCustomer"
                .ColumnName = "ShipMasterCustomer"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                ' Captions differ from property names throughout, so code that looks up a column
                ' must use Name, not Caption.
                .Caption = "Ship-To ID"
                .Description = "This value property displays the ship-to customer ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ShipSubCustomer"
                .ColumnName = "ShipSubCustomer"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the ship-to subcustomer ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' The bill-to pair copies the ship-to pair in type, limit and TypeRef. Only their
                ' names, captions and descriptions differ.
                .Name = "BillMasterCustomer"
                .ColumnName = "BillMasterCustomer"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "BillSubCustomer"
                .ColumnName = "BillSubCustomer"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                ' Same caption as ShipSubCustomer ("Sub ID"). Only Name and ColumnName tell the
                ' two apart.
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            ' Date columns set no MaxLength, and their type reference is datetime.
            _PropInfo = New DateValuePropertyInfo
            With _PropInfo
                ' First of the five Date entries: ReceiptDate, ExchangeRateDate,
                ' CreditCardExpirationDate, CreditCardStartDate and
                ' DeferredCCAuthorizationExpiryDate. The cast below names DateValuePropertyInfo to
                ' match the object just created.
                .Name = "ReceiptDate"
                .ColumnName = "ReceiptDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Receipt Date"
                .Description = "This value property displays the receipt date."
                CType(_PropInfo, DateValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "datetime"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ReceiptStatusCode"
                .ColumnName = "ReceiptStatusCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Receipt Status"
                .Description = "This value property displays the receipt status code."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)
            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' A flag held as varchar text, not Boolean. CreditCardManualAuthorizationFlag and
                ' CreditCardFlag are held the same way.
                .Name = "PostedFlag"
                .ColumnName = "PostedFlag"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Posted"
                .Description = "This value property allows for the setting of the Posted flag."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            ' Held as String with a varchar type reference, like BaseDeferredAmount,
            ' BaseDepositAmount, ActualDepositAmount and ActualDeferredAmount. PaymentAmount is
            ' the only Decimal column, so arithmetic on these needs a conversion.
            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "BaseAmount"
                .ColumnName = "BaseAmount"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Base Amount"
                .Description = "This value property displays the base amount."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            ' Also a String, and this schema sets no numeric range for it.
            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ExchangeRate"
                .ColumnName = "ExchangeRate"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Exchange Rate"
                .Description = "This value property displays the exchange rate."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New DateValuePropertyInfo
            With _PropInfo
                ' ExchangeRate is held as text, but this entry is typed Date, so the rate and its
                ' date need different conversions.
                .Name = "ExchangeRateDate"
                .ColumnName = "ExchangeRateDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Exchange Date"
                .Description = "This value property displays the exchange date."
                CType(_PropInfo, DateValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "datetime"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ReceiptReference"
                .ColumnName = "ReceiptReference"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Reference Number"
                .Description = "This value property displays the receipt reference."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "PurchaseOrderReference"
                .ColumnName = "PurchaseOrderReference"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "PO Number"
                .Description = "This value property displays the purchase order reference."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CheckReference"
                .ColumnName = "CheckReference"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Check Number"
                .Description = "This value property displays the check reference."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' The card number column is plain varchar with the 8000 limit. This schema gives
                ' it no capitalization or format rule.
                .Name = "CreditCardReference"
                .ColumnName = "CreditCardReference"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Credit Card Number"
                .Description = "This value property displays the credit card reference."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New DateValuePropertyInfo
            With _PropInfo
                ' The expiration is held as a full Date, not as text, unlike most other credit
                ' card entries.
                .Name = "CreditCardExpirationDate"
                .ColumnName = "CreditCardExpirationDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Expiration"
                .Description = "This value property displays the credit card expiration date."
                CType(_PropInfo, DateValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "datetime"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardName"
                .ColumnName = "CreditCardName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Name"
                .Description = "This value property displays the credit card name."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' This is the only address entry for the card holder. No second address entry
                ' follows in this schema.
                .Name = "CreditCardAddress1"
                .ColumnName = "CreditCardAddress1"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Address"
                .Description = "This value property displays the address of the credit card owner."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardCity"
                .ColumnName = "CreditCardCity"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "City"
                .Description = "This value property displays the city in which the credit card holder resides."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardState"
                .ColumnName = "CreditCardState"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "State"
                .Description = "This value property displays the state in which the credit card holder resides."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardPostalCode"
                .ColumnName = "CreditCardPostalCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code in which the credit card holder resides."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Given no uppercase rule, unlike ActualCurrencyCode, although both hold codes.
                .Name = "CreditCardCountryCode"
                .ColumnName = "CreditCardCountryCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Country"
                .Description = "This value property displays the country code relating to the credit card owner's address."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardAuthorization"
                .ColumnName = "CreditCardAuthorization"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Authorization"
                .Description = "This value property displays the credit card authorization number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardManualAuthorizationFlag"
                .ColumnName = "CreditCardManualAuthorizationFlag"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Manual Auth"
                .Description = "This value property allows for the setting of the Manual Authorization flag."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardRejectReason"
                .ColumnName = "CreditCardRejectReason"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Reject Reason"
                .Description = "This value property displays the credit card reject reason."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardBatch"
                .ColumnName = "CreditCardBatch"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "CC Batch"
                .Description = "This value property displays the credit card batch."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardIssuerNumber"
                .ColumnName = "CreditCardIssuerNumber"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Issue Number"
                .Description = "This value property displays the credit card issuer number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New DateValuePropertyInfo
            With _PropInfo
                ' The fourth Date entry, set up the same way as ReceiptDate.
                .Name = "CreditCardStartDate"
                .ColumnName = "CreditCardStartDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Valid from"
                .Description = "This value property displays the date the credit card is valid from."
                CType(_PropInfo, DateValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "datetime"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardSettlementNumber"
                .ColumnName = "CreditCardSettlementNumber"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Settlement Number"
                .Description = "This value property displays the credit card settlement number."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardTransactionId"
                .ColumnName = "CreditCardTransactionId"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Txn Number"
                .Description = "This value property displays the credit card transaction ID."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New DateValuePropertyInfo
            With _PropInfo
                ' The fifth and last Date entry. No Date entry follows it.
                .Name = "DeferredCCAuthorizationExpiryDate"
                .ColumnName = "DeferredCCAuthorizationExpiryDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Deferred Auth Exp Date"
                .Description = "This value property displays the deferred credit card authorization expiration date."
                CType(_PropInfo, DateValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "datetime"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "CreditCardFlag"
                .ColumnName = "CreditCardFlag"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Credit Card"
                .Description = "This value property allows for the setting of the Credit Card flag."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' The second-to-last group of amount entries is held as String, so adding them to
                ' PaymentAmount needs a conversion first.
                .Name = "BaseDeferredAmount"
                .ColumnName = "BaseDeferredAmount"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Base Deferred Amount"
                .Description = "This value property displays the base deferred amount."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "BaseDepositAmount"
                .ColumnName = "BaseDepositAmount"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Base Deposit Amount"
                .Description = "This value property displays the base deposit amount."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ActualDepositAmount"
                .ColumnName = "ActualDepositAmount"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Actual Deposit Amount"
                .Description = "This value property displays the actual deposit amount."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Name, ColumnName and Caption all carry the same text here, as they do for Batch
                ' and Application.
                .Name = "Comments"
                .ColumnName = "Comments"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                ' A 100-character comment is the longest this schema allows, and a 101-character
                ' one exceeds it.
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 100
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "COMMENTS_SHORT"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ActualDeferredAmount"
                .ColumnName = "ActualDeferredAmount"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Actual Deferred Amount"
                .Description = "This value property displays the actual deferred amount."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                ' Placed after Comments and ActualDeferredAmount, well away from the other ship-to
                ' entries. Its position follows the order of this code, not a grouping by meaning.
                .Name = "ShipCustomerLabelName"
                .ColumnName = "ShipCustomerLabelName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Ship-To Name"
                .Description = "This value property displays the ship-to label name."
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                CType(_PropInfo, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "varchar"
            End With
            _Schema.Add(_PropInfo)

            _PropInfo = New StringValuePropertyInfo
            With _PropInfo
                .Name = "ActualCurrencyCode"
                .ColumnName = "ActualCurrencyCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Actual Currency"
                .Description = "This value property displays the actual currency code."
                ' No MaxLength is set here, unlike every other string column in this schema. Only
                ' the uppercase rule and the CODE_CODE type reference are given.
                CType(_PropInfo, StringValuePropertyInfo).IsValueType = True
                ' Capitalization is set here without any MaxLength, so this String entry gets the
                ' uppercase rule but no length limit from this schema.
                CType(_PropInfo, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.None
                .TypeRef = "CODE_CODE"
            End With
            _Schema.Add(_PropInfo)

            ' The only Decimal property. It is created as DecimalValuePropertyInfo, so the cast
            ' below must name that class.
            _PropInfo = New DecimalValuePropertyInfo
            With _PropInfo
                ' PaymentAmount is the 49th and last entry.
                .Name = "PaymentAmount"
                .ColumnName = "PaymentAmount"
                ' Decimal here, while every other amount in the schema is a String. Values from
                ' this column and the String amounts cannot be combined without converting one
                ' side.
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Payment Amount"
                .Description = "This value property displays the payment amount."
                CType(_PropInfo, DecimalValuePropertyInfo).IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.None
                ' AMOUNT is a named type reference like BATCH_ID, but this Decimal entry sets no
                ' length or capitalization.
                .TypeRef = "AMOUNT"
            End With
            ' Schemas.Add runs only after all 49 entries are added. If any cast above throws, it
            ' is never reached, and a failed run leaves Schemas without this schema.
            _Schema.Add(_PropInfo)

            ' End Schema
            Me.Schemas.Add(_Schema)

        End Sub

        ''' <summary>
        ''' Shared and Shadows, so it runs only when called through this class name;
        ''' BusinessObjectCollection.PropertyDescriptors on a base reference gets the base version.
        ''' It describes the item type, not this list type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' The item's concrete type is resolved the same way as in InitializeClass. This shared
            ' method needs no list instance and does not read _ItemType.
            Dim O = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderReceiptInfoView))
            ' GetMethod by name alone throws AmbiguousMatchException if the item type has more
            ' than one public static method named PropertyDescriptors. FlattenHierarchy lets a
            ' static method declared on a base class of the item type be found too.
            Dim oMethod = O.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or
                                                             System.Reflection.BindingFlags.Public Or
                                                             System.Reflection.BindingFlags.FlattenHierarchy)
            ' If GetAPITypeForInterface yields Nothing, O.GetMethod throws NullReferenceException
            ' before this test is reached. Otherwise exactly one of the two branches below runs,
            ' and both return a PropertyDescriptorCollection.
            If oMethod Is Nothing Then
                ' Used when the item type has no such method. It returns the plain reflection
                ' descriptors of the concrete item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(O)
            Else
                ' Invoke passes no instance and no arguments, so the method found must be static
                ' and take no parameters. Its result must be a PropertyDescriptorCollection, or
                ' the CType throws InvalidCastException.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace
