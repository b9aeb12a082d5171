' Holds a list of AR orderline summary rows read from the FAR_ORDERLINE_SUMMARY_VW database view,
' built on the framework's BusinessObjectCollection. InitializeClass records the list and item
' interfaces and resolves their concrete types through Global.App. InitializeSchema then uses the
' list interface's name to build a schema that maps each item property to a view column, including
' a one-to-many link from each row to its AR transactions. Callers normally load rows with Fill
' and a receipt number, which replaces the filter and hands loading to the base Fill, then read
' rows by index. Every property in the schema carries the ReadOnly access modifier.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core


Namespace AccountingInfo

    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets instances pass
    ''' through .NET serialization. ListBindable and Bindable mark the collection as a data-binding
    ''' source for designers and grids.
    ''' </summary>
    <Serializable, ComponentModel.ListBindable(True)> _
    <ComponentModel.Description("A collection of AR Orderline Summary View objects")> _
    <ComponentModel.Bindable(True)> _
    Public Class AROrderlineSummaryViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList

#Region " New "
        ''' <summary>
        ''' Creates a new instance of the class.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New()
            ' Nothing specific to this list is set in the constructors; its name, types and schema
            ' are supplied only through the InitializeClass and InitializeSchema overrides.
            MyBase.New()

        End Sub
        ''' <summary>
        ''' OrgId and OrgUnitId go unchanged to the base constructor; this class neither stores nor
        ''' checks them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates a new instance of the class, setting the parent object properties.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' Name and ParentObject go unchanged to the base. InitializeClass assigns the default
            ' list name only while Me.Name is empty, so it does not overwrite a name that is
            ' already set.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Any business object may require custom deserialization before being used
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' All state restored here is read by the base constructor; this class adds no fields
            ' of its own to serialize.
            MyBase.New(info, context)

            'Custom binary deserialization can be used here.
            ' MyBase.New MUST be the first executable line in this method!
            ' Be sure to implement the GetObjectData to support custom serialization by 
            ' adding a corresponding custom constructor and GetObjectData that will
            ' permit the custom serialization of the object.

        End Sub

#End Region 'New

#Region " InitializeClass (framework use only)"

        ''' <summary>
           ''' Initialized the Class properties 
           ''' </summary>
           ''' <remarks>
           ''' </remarks>
           Protected Overrides Sub InitializeClass() 
                
               
               'Define the list name if it doesn't exist
               If Me.Name.Length = 0 Then
                   Me.Name = "AROrderlineSummaryViewList"
               End If
               Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AccountingInfo
               ' The interface types are fixed here, and the concrete list and item types are
               ' resolved from them through Global.App.GetAPITypeForInterface, so the implementing
               ' classes are whatever the application maps to these interfaces. InitializeSchema
               ' reads _ListInterface.FullName, so this field must be set before the schema is
               ' built, or that read would fail on Nothing.
               _ListInterface = GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList)
               _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
               _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryView)
               ' PropertyDescriptors near the end resolves the same item interface on its own
               ' rather than reading _ItemType, because it is Shared and has no instance to read
               ' from.
               _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

                

               
           End Sub
#End Region

#Region " Item (Indexed Default Property) "

        ''' <summary>
        ''' The Item property provides indexed access to the objects contained in the list.
        ''' </summary>
        ''' <param name="nIndex">Index of the object to retrieve.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.Item
            Get
                ' Indexes outside 0 to Items.Count - 1 return Nothing instead of throwing: with
                ' three items, indexes 0, 1 and 2 return rows while 3 or -1 return Nothing. VB's
                ' And evaluates both comparisons, which does no harm here because neither has side
                ' effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return Me.Items.Item(nIndex)
                End If
                Return Nothing
            End Get
        End Property

#End Region 'Item

#Region " Fill Method "

        ''' <summary>
        ''' Fills this list object based on the given Receipt Number
        ''' </summary>
        ''' <param name="ReceiptNumber">Receipt Number</param>
        ''' <remarks>
        ''' </remarks>
        Public Overridable Overloads Sub Fill(ByVal ReceiptNumber As Long) Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.Fill
            ' The filter is reset first so that this fill is driven by the receipt number alone,
            ' not combined with criteria left by an earlier Fill or other filter use.
            Me.Filter.Reset()
            ' The filter key is the schema property name ReceiptNumber, which InitializeSchema
            ' maps to column receipt_no and marks as the key. The value is passed as text: receipt
            ' 1234 becomes "1234", and -5 becomes "-5".
            Me.Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
            ' The parameterless base Fill does the actual load using the filter just set; this
            ' overload adds no handling of its own around failures from that call.
            Me.Fill()
        End Sub

#End Region

#Region " Add Method "

        ''' <summary>
        ''' Adds the specified object to the list.
        ''' </summary>
        ''' <param name="Item">Object to be added to the list.</param>
        ''' <returns>The zero-based index of the newly added object.</returns>
        ''' <remarks></remarks>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView) As Integer Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.Add
            ' The base Add result is not used; the index is taken as Count - 1 after adding, the
            ' last position, so with four items already in the list the returned index is 4.
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

#End Region 'Add

#Region " AddNew Method "

        ''' <summary>
        ''' Adds an object to the collection and returns the object in a single step.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.AddNew
            Dim NewObject As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView
            ' Unlike CreateNew, this does not set IsNewObjectFlag itself; the object comes back in
            ' whatever state the base AddNew gives it. The result is assigned to an
            ' IAROrderlineSummaryView variable, so the base must return an object implementing
            ' that interface.
            NewObject = MyBase.AddNew()
            Return NewObject
        End Function
        ''' <summary>
        ''' Creates a new object and marks it as new.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CreateNew() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.CreateNew
            Dim NewObject As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView
            ' Nothing here adds the created object to the list, so a caller who wants it in the
            ' collection has to pass it to Add afterwards. IsNewObjectFlag is set explicitly on
            ' the object before it is returned.
            NewObject = MyBase.BaseCreateNew
            NewObject.IsNewObjectFlag = True
            CreateNew = NewObject
        End Function

#End Region

#Region " Remove Method "

        ''' <summary>
        ''' Removes the specified object from the list.
        ''' </summary>
        ''' <param name="Item">the object to be removed from the list.</param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView) Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList.Remove
            ' Removal is left entirely to the base collection; what happens when Item is Nothing
            ' or not in the list is decided there, not here.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " InitializeSchema"

        ''' <summary>
           ''' Initializes the AR Orderline Summary View list schema
           ''' </summary>
           ''' <remarks>
           ''' </remarks>
           
          Protected Overrides Sub InitializeSchema()

            
               ' One schema is built for an item's properties and registered with Schemas only at
               ' the end. Its name comes from _ListInterface, so InitializeClass must already have
               ' run.
               Dim oSchema As ISchema
               oSchema = New Schema
               oSchema.Name = Me._ListInterface.FullName
               ' ItemCaption is the display caption for a single row, while the schema name is the
               ' full interface name such as the namespace-qualified IAROrderlineSummaryViewList.
               oSchema.ItemCaption = "AR Orderline Summary View"

               ' DatabaseObjectType marks the source as a view rather than a table; consistent
               ' with that, every property added below is given the ReadOnly access modifier.
               oSchema.TableName = "FAR_ORDERLINE_SUMMARY_VW"
               oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View


              ' piListProperty is declared here but only assigned near the end, for the
              ' Transactions list property.
              Dim piListProperty As Core.ListPropertyInfo

              Dim oPi As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
              With oPi
                   .Name = "ReceiptNumber"
                   .ColumnName = "receipt_no"
                   .Type = GetType(Long)
                   .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                   .Caption = "Receipt Number"
                   .Description = "This value property displays the receipt number."
                    .IsValueType = True
                   ' KeyPosition 1 makes ReceiptNumber the first key column. It is the only
                   ' property in this schema given a key position, and it is also the property
                   ' Fill filters on.
                   .KeyPosition = 1
                   .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   ' The range allows up to twelve digits on either side of zero, -999999999999 to
                   ' 999999999999, which fits within Long.
                   .MinValue = -999999999999
                   .MaxValue = 999999999999
                  
                   .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "NUMERIC_ID"
               End With
               oSchema.Add(oPi)

              Dim oStrOrderNumberPi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrOrderNumberPi
                    .Name = "OrderNumber"
                    .ColumnName = "order_no"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Order Number"
                    .Description = "This value property displays the order number."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    ' Order numbers are limited to 10 characters with left padding by "0" and a
                    ' padding prefix of "1"; the padding itself is applied by the framework's
                    ' string property info, not in this class.
                    .MaxLength = 10
                    .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = "1"
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "ORDER_NO"
                End With
                oSchema.Add(oStrOrderNumberPi)


              ' OrderLineNumber is Decimal, limited to -999 through 999. Together with OrderNumber
              ' it forms the key pair that links each row to its Transactions list further down.
              Dim oOrderLineNumberPi As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
                With oOrderLineNumberPi
                    .Name = "OrderLineNumber"
                    .ColumnName = "order_line_no"
                    .Type = GetType(Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Order Line Number"
                    .Description = "This value property displays the order line number."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .MinValue = New Decimal(-999)
                    .MaxValue = New Decimal(999)
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "numeric"
                End With
                oSchema.Add(oOrderLineNumberPi)

              Dim oStrInvoiceNumberPi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrInvoiceNumberPi
                .Name = "InvoiceNumber"
                .ColumnName = "invoice_no"
                      .Type = GetType(String)
                 .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                 .Caption = "Invoice Number"
                 .Description = "This value property displays the invoice number."
                 .IsValueType = True
                      .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   .MaxLength = 10
                   .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                   .PaddingCharacter = "0"c
                   ' InvoiceNumber uses the same 10-character left padding with "0" as OrderNumber
                   ' but an empty padding prefix, and unlike OrderNumber it is not marked
                   ' required.
                   .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                 .TypeRef = "INVOICE_NO"
                End With
                oSchema.Add(oStrInvoiceNumberPi)

              Dim oPiBaseAmount As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
              With oPiBaseAmount
                   .Name = "BaseAmount"
                   .ColumnName = "base_amount"
                   .Type = GetType(Decimal)
                   .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                   .Caption = "Base Amount"
                   .Description = "This value property displays the base amount."
                    .IsValueType = True
                   .IsRequired = True
                   .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   ' The range is -9999999999999.99 to 9999999999999.99, i.e. up to 13 integer
                   ' digits and 2 decimal places. The D suffix makes these Decimal literals, so
                   ' the bounds are not rounded through Double.
                   .MinValue = -9999999999999.99D
                   .MaxValue = 9999999999999.99D
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                   .TypeRef = "AMOUNT"
               End With
                oSchema.Add(oPiBaseAmount)

              Dim oDtmOrderDateValuePi As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
                With oDtmOrderDateValuePi
                 .Name = "OrderDate"
                 .ColumnName = "order_date"
                 ' OrderDate and TransactionDate are marked required, while InvoiceDate below
                 ' leaves IsRequired unset.
                 .Type = GetType(Date)
                 .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                 .Caption = "Order Date"
                 .Description = "This value property displays the order date."
                    .IsValueType = True
                 .IsRequired = True
                 .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                 .TypeRef = "datetime"
                End With
                oSchema.Add(oDtmOrderDateValuePi)

              Dim oStrBillMasterCustomerIdPi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrBillMasterCustomerIdPi
                    .Name = "BillMasterCustomerId"
                    .ColumnName = "bill_master_customer_id"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Bill Master Customer Id"
                    .Description = "This value property displays the bill-to customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    ' The maximum length comes from the runtime parameter CustomerIDLength,
                    ' converted with CInt. It is read when this schema is built, so it reflects
                    ' the parameter's value at that moment rather than a fixed number.
                    .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
                    ' Bill-to customer IDs are defined uppercase and left-padded with "0" with no
                    ' prefix; the ship-to customer ID below uses identical settings.
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "CUSTOMER_ID"
                End With
                oSchema.Add(oStrBillMasterCustomerIdPi)

              Dim oIntBillSubCustomerIdPi As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
              With oIntBillSubCustomerIdPi
                   .Name = "BillSubCustomerId"
                   .ColumnName = "bill_sub_customer_id"
                   .Type = GetType(Integer)
                   .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                   .Caption = "Bill Sub Customer Id"
                   .Description = "This value property displays the bill-to subcustomer ID."
                    .IsValueType = True
                   .IsRequired = True
                   .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   ' Sub-customer IDs default to 0 and are limited to -999 through 999; the
                   ' ship-to sub-customer ID repeats these rules.
                   .DefaultValue = 0
                   .MinValue = -999
                   .MaxValue = 999
                   .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                   .TypeRef = "SUB_SEQUENCE"
               End With
                oSchema.Add(oIntBillSubCustomerIdPi)

              Dim oStrShipMasterCustomerIdPi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrShipMasterCustomerIdPi
                    .Name = "ShipMasterCustomerId"
                    .ColumnName = "ship_master_customer_id"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Ship Master Customer Id"
                    .Description = "This value property displays the ship-to customer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "CUSTOMER_ID"
                End With
                oSchema.Add(oStrShipMasterCustomerIdPi)

              Dim oIntShipSubCustomerIdPi As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
              With oIntShipSubCustomerIdPi
                   .Name = "ShipSubCustomerId"
                   .ColumnName = "ship_sub_customer_id"
                   .Type = GetType(Integer)
                   .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                   .Caption = "Ship Sub Customer Id"
                   .Description = "This value property displays the ship-to subcustomer ID."
                    .IsValueType = True
                   .IsRequired = True
                   .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   .DefaultValue = 0
                   .MinValue = -999
                   .MaxValue = 999
                   .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                   .TypeRef = "SUB_SEQUENCE"
               End With
                oSchema.Add(oIntShipSubCustomerIdPi)

              Dim oPiShortName As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
              With oPiShortName
                   .Name = "ShortName"
                   .ColumnName = "short_name"
                   .Type = GetType(String)
                   .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                   .Caption = "Short Name"
                   .Description = "This value property displays the short name."
                    .IsValueType = True
                   .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                   ' ShortName allows up to 8000 characters and, like InvoiceNumber and
                   ' InvoiceDate, leaves IsRequired unset.
                   .MaxLength = 8000
                   .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                   .TypeRef = "varchar"
               End With
               oSchema.Add(oPiShortName)

              Dim dtInvoiceDateValuePi As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
                With dtInvoiceDateValuePi
                    .Name = "InvoiceDate"
                    .ColumnName = "invoice_date"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Invoice Date"
                    .Description = "This value property displays the invoice date."
                    .IsValueType = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "datetime"
                End With
                oSchema.Add(dtInvoiceDateValuePi)

              Dim oPiTotalAmount As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
                With oPiTotalAmount
                    .Name = "BaseTotalAmount"
                    .ColumnName = "base_total_amount"
                    .Type = GetType(Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Base Total Amount"
                    .Description = "This value property displays the base total amount."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    ' BaseTotalAmount shares the AMOUNT range with BaseAmount but adds a default
                    ' of 0, which BaseAmount does not have.
                    .DefaultValue = 0
                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "AMOUNT"
                End With
                oSchema.Add(oPiTotalAmount)

              Dim oDtmAddedOnValuePi As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
                With oDtmAddedOnValuePi
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .IsRequired = True
                    ' The audit properties AddedOn, AddedBy, ChangedOn and ChangedBy are the only
                    ' ones with Deferred fill priority; every other property that sets a priority
                    ' uses Immediate.
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Deferred
                    ' The default is the server date with the time of day removed, evaluated once
                    ' when this schema is built, so it holds the date captured at that moment
                    ' rather than the date at the time an object is created.
                    .DefaultValue = Global.App.ServerDateTime.Date
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDtmAddedOnValuePi)

              Dim oStrAddedByValuePi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrAddedByValuePi
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Deferred
                    ' AddedBy and ChangedBy user IDs are up to 20 characters and defined
                    ' uppercase; only AddedBy is marked required, just as only AddedOn, and not
                    ' ChangedOn, is required.
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                oSchema.Add(oStrAddedByValuePi)

              Dim oDtmChangedOnValuePi As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
                With oDtmChangedOnValuePi
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Deferred
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly

                    .TypeRef = "datetime"
                End With
                oSchema.Add(oDtmChangedOnValuePi)

              Dim oStrChangedByValuePi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
                With oStrChangedByValuePi
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Deferred
                    .MaxLength = 20
                    .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                oSchema.Add(oStrChangedByValuePi)

              Dim dtTransactionDateValuePi As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
                With dtTransactionDateValuePi
                    .Name = "TransactionDate"
                    .ColumnName = "txn_date"
                    .Type = GetType(Date)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Transaction Date"
                    .Description = "This value property displays the transaction date."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                oSchema.Add(dtTransactionDateValuePi)

              Dim oDecActualAmountValuePi As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
                With oDecActualAmountValuePi
                    .Name = "ActualAmount"
                    .ColumnName = "actual_amount"
                    .Type = GetType(Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    ' The caption shown for ActualAmount is "Receipt Amount" rather than a form of
                    ' its property name; its range is the same AMOUNT range as the base amounts.
                    .Caption = "Receipt Amount"
                    .Description = "This code property displays the Actual Amount."
                    .IsValueType = True
                    .IsRequired = True
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                        .TypeRef = "AMOUNT"
                End With
                oSchema.Add(oDecActualAmountValuePi)
                

              Dim oActualCurrencyCodePi As Core.CodePropertyInfo = New Core.CodePropertyInfo
                With oActualCurrencyCodePi
                    .Name = "ActualCurrencyCode"
                    .ColumnName = "actual_currency_code"
                    .IsValueType = True
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                    ' ActualCurrencyCode is a code property typed as AppCode rather than a plain
                    ' string, so it takes its values from a code set instead of free text.
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Currency"
                    .Description = "This code property displays the Currency code."
                    .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Immediate
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                    ' The only code parameter passes "Type", "currency_code" and False to
                    ' Core.CodeParameter.
                    .Parameters.Add(New Core.CodeParameter("Type", "currency_code", False))
                End With
                oSchema.Add(oActualCurrencyCodePi)

                ' Transactions links each summary row to IARTransactions through two pairs,
                ' OrderNumber and OrderLineNumber, each matched to the same name on the target
                ' with propagation flag Both. The relationship is one-to-many, with MinOccurs and
                ' MaxOccurs both set to 0.
                piListProperty = New Core.ListPropertyInfo
                With piListProperty
                    .Name = "Transactions"
                    .Type = GetType(CALNENIX.API.AccountingInfo.IARTransactions)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                    .Caption = "Transactions"
                    .Description = "This list property returns all transactions created for a given order number and order line number."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactions)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                    .Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                    .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                End With
                oSchema.Add(piListProperty)

                ' ReceiptAnalysisTransactions has the same IARTransactions type as Transactions
                ' but is declared as a value property with no ColumnName, relationship or fill
                ' priority, so this schema gives it no database source of its own.
                Dim oPiReceiptAnalysisTransactions As Core.ObjectValuePropertyInfo = New Core.ObjectValuePropertyInfo
                With oPiReceiptAnalysisTransactions
                    .Name = "ReceiptAnalysisTransactions"
                    .Type = GetType(CALNENIX.API.AccountingInfo.IARTransactions)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "ReceiptAnalysisTransactions"
                    .Description = "This property returns all type '1','2','3','9' transactions created for a given order number and order line number."
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                End With
                oSchema.Add(oPiReceiptAnalysisTransactions)

                ' The schema joins Schemas only after every property has been added to it, so it
                ' is registered in its finished form.
                Schemas.Add(oSchema)
            
          End Sub

#End Region 'Initialize Schema

#Region "Custom Method"

        ''' <summary>
        ''' Shared so that binding code can obtain item property descriptors without a list
        ''' instance. It resolves the concrete item type through Global.App the same way
        ''' InitializeClass does.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim itemType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryView))
            ' FlattenHierarchy lets this find a public static PropertyDescriptors method inherited
            ' from a base class of the item type, not only one declared on it directly.
            Dim method As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When the item type has no such method, TypeDescriptor reflection over the item
                ' type supplies the descriptors instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            Else
                ' The method is static, so it is invoked with no target and no arguments. CType
                ' then casts its result, so a method returning some other type would raise
                ' InvalidCastException here.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
