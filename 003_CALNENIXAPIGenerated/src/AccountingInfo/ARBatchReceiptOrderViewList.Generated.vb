' Defines a typed, bindable list of read-only rows whose schema maps to the database view
' FAR_BATCH_RECEIPT_ORDER_VW; each row links a receipt in a batch to an order line, an invoice, a
' product and bill-to and ship-to customers. InitializeClass records the list and item interfaces
' and resolves their concrete types through App. InitializeSchema builds the column schema and
' names it after the list interface, so it depends on InitializeClass having set that interface
' first. Fill loads rows by the five key values, and the typed members cast base-collection
' results to the item interface. The shared PropertyDescriptors method reflects on the resolved
' item type to supply binding metadata.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports [Global]

Namespace AccountingInfo

    ''' <summary>A collection of AR Batch Receipt Order View objects</summary>
    <Serializable()>
    <System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Description("A collection of AR Batch Receipt Order View objects")>
    Public Class ARBatchReceiptOrderViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList

        ''' <summary>
        ''' Every constructor forwards straight to the base collection; this class adds no fields of
        ''' its own, and all setup happens in the two overridden Initialize methods.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers to the base collection
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the list under a given name, owned by a parent business object; the name is kept
        ''' because InitializeClass only assigns a default when the name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the signature .NET serialization expects for a
        ''' custom-serialized type; it is needed because the class is marked Serializable, and the
        ''' stored state is restored by the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Gives the list a default name only when none has been set, so a name supplied through a
        ''' constructor is not overwritten.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "ARBatchReceiptOrderViewList"

            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AccountingInfo
            _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList)
            ' The concrete list class is looked up from the interface through App rather than
            ' named here, so the implementing type can differ from this one.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView)
            ' The item type is resolved the same way, and PropertyDescriptors repeats this lookup
            ' independently for the same item interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Indexed access that returns Nothing instead of throwing for an index outside the list;
        ''' with three items, indexes 0 to 2 return rows, while -1 or 3 leave Result unassigned and
        ''' return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList.Item
            Get
                Dim Result As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView
                ' Both comparisons are always evaluated because And does not short-circuit; they
                ' only read Count, so the result is the same as with AndAlso.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Result = CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView)
                End If
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows matching one full key; the five filter names are the properties the
        ''' schema marks with KeyPosition 1 to 5, in the same order.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ReceiptNumber As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
            ' Clears earlier criteria first, so a repeated call filters only on the new key values
            ' instead of adding to the previous ones.
            Filter.Reset()

            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Numeric keys are turned into strings with CStr, because the filter takes text; for
            ' example, receipt 12345 becomes "12345".
            Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' The parameterless base Fill then runs the query with the filter built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the new item's position as Count - 1 after the add; if the list held 4 items,
        ''' the added one reports index 3.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView) As Integer Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows the untyped base AddNew so callers receive the item interface without casting it
        ''' themselves.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView)
        End Function

        ''' <summary>
        ''' Builds an object through the base factory and marks it as new before handing it back
        ''' typed; this method never calls Add, so placing the object in the list is up to the
        ''' caller.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList.CreateNew
            Dim Result As IBusinessObject
            Result = MyBase.BaseCreateNew()
            Result.IsNewObjectFlag = True
            Return CType(Result, CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView)
        End Function

        ''' <summary>
        ''' Removes through the base collection; the typed parameter restricts callers to items of
        ''' this view.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView) Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Describes every column of the view for the framework: its name, database column, type,
        ''' display text, validation limits and formatting. All properties are ReadOnly, matching
        ''' DatabaseObjectType View. Each property object is filled in its own With block and added
        ''' to S in turn, and S is registered only at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim S As ISchema
            Dim pi As IPropertyInfo

            S = New Schema
            ' Uses _ListInterface, so InitializeClass must have run before this method, or
            ' FullName would be read from an unset type.
            S.Name = _ListInterface.FullName
            S.ItemCaption = "AR Batch Receipt Order View"
            S.TableName = "FAR_BATCH_RECEIPT_ORDER_VW"
            S.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' OrganizationId is key part 1, required, limited to 8 characters and upper-cased; it
            ' shares the ORG type reference with OrganizationUnitId.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .KeyPosition = 1
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "ORG"
            End With
            S.Add(pi)

            ' OrganizationUnitId is key part 2, with the same length and capitalization rules as
            ' OrganizationId.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .KeyPosition = 2
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "ORG"
            End With
            S.Add(pi)

            ' ReceiptNumber is key part 3 and a Long limited to 12 digits either side of zero;
            ' unlike the other key columns it does not set IsRequired.
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                ' Basic characteristics
                .Name = "ReceiptNumber"
                .ColumnName = "receipt_no"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Receipt Number"
                .Description = "This value property displays the receipt number."
                ' Misc
                .IsValueType = True
                ' Database
                .KeyPosition = 3
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "NUMERIC_ID"
            End With
            S.Add(pi)

            ' Batch is not part of the key, so Fill cannot filter on it; it is upper-cased and
            ' limited to 10 characters.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "Batch"
                .ColumnName = "batch"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Batch"
                .Description = "This value property displays the batch ID."
                ' Misc
                .IsValueType = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Upper
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "BATCH_ID"
            End With
            S.Add(pi)

            ' OrderNumber is key part 4, up to 10 characters, with left padding by "0" and a
            ' padding prefix of "1"; InvoiceNumber uses the same padding but with an empty prefix.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "OrderNumber"
                .ColumnName = "order_no"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .KeyPosition = 4
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "ORDER_NO"
            End With
            S.Add(pi)

            ' OrderLineNumber is key part 5, a Decimal limited to -999 through 999, which matches
            ' the Decimal parameter Fill takes for it.
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' Basic characteristics
                .Name = "OrderLineNumber"
                .ColumnName = "order_line_no"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .KeyPosition = 5
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MinValue = -999D
                .MaxValue = 999D
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "numeric"
            End With
            S.Add(pi)

            ' BaseAmount allows 13 integer digits and 2 decimal places in either sign, for example
            ' 9999999999999.99 as the largest value; ActualAmount uses the same limits and type
            ' reference.
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' Basic characteristics
                .Name = "BaseAmount"
                .ColumnName = "base_amount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Base Amount"
                .Description = "This value property displays the base amount."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "AMOUNT"
            End With
            S.Add(pi)

            ' InvoiceNumber is optional and not part of the key; it is padded on the left with "0"
            ' up to its 10-character limit.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "InvoiceNumber"
                .ColumnName = "invoice_no"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Invoice Number"
                .Description = "This value property displays the invoice number."
                ' Misc
                .IsValueType = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "INVOICE_NO"
            End With
            S.Add(pi)

            ' InvoiceDate sets no minimum, maximum or format rule, so only the DateTime type
            ' limits its value.
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                ' Basic characteristics
                .Name = "InvoiceDate"
                .ColumnName = "invoice_date"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Invoice Date"
                .Description = "This value property displays the invoice date."
                ' Misc
                .IsValueType = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "datetime"
            End With
            S.Add(pi)

            ' ProductCode is required and limited to 24 characters, with no capitalization or
            ' padding rule.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "ProductCode"
                .ColumnName = "product_code"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 24
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "PRODUCT_CODE"
            End With
            S.Add(pi)

            ' ShortName is shown with the caption "Product Name" and holds up to 50 characters.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "ShortName"
                .ColumnName = "short_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Product Name"
                .Description = "This value property displays the product name."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 50
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            S.Add(pi)

            ' The length limit comes from a runtime parameter read when this schema is built, so
            ' customer ID width is configured per installation rather than fixed in code.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "BillMasterCustomerId"
                .ColumnName = "bill_master_customer_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "CUSTOMER_ID"
            End With
            S.Add(pi)

            ' BillSubCustomerId defaults to 0 and is limited to -999 through 999; it pairs with
            ' BillMasterCustomerId to identify the bill-to customer.
            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                ' Basic characteristics
                .Name = "BillSubCustomerId"
                .ColumnName = "bill_sub_customer_id"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                .DefaultValue = 0
                ' Format
                .MinValue = -999
                .MaxValue = 999
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "SUB_SEQUENCE"
            End With
            S.Add(pi)

            ' ShipMasterCustomerId repeats the bill-to customer ID rules, including the runtime
            ' length limit, left zero padding and upper-casing.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "ShipMasterCustomerId"
                .ColumnName = "ship_master_customer_id"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Ship-To ID"
                .Description = "This value property displays the ship-to customer ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "CUSTOMER_ID"
            End With
            S.Add(pi)

            ' ShipSubCustomerId mirrors BillSubCustomerId: default 0 and a range of -999 through
            ' 999.
            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                ' Basic characteristics
                .Name = "ShipSubCustomerId"
                .ColumnName = "ship_sub_customer_id"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Sub ID"
                .Description = "This value property displays the ship-to subcustomer ID."
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                .DefaultValue = 0
                ' Format
                .MinValue = -999
                .MaxValue = 999
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "SUB_SEQUENCE"
            End With
            S.Add(pi)

            ' The label names are optional and limited only by the 8000-character length given
            ' with the generic varchar type reference.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "BillLabelName"
                .ColumnName = "bill_label_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Bill-To Name"
                .Description = "This value property displays the bill-to label name."
                ' Misc
                .IsValueType = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 8000
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "varchar"
            End With
            S.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Basic characteristics
                .Name = "ShipLabelName"
                .ColumnName = "ship_label_name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Ship-To Name"
                .Description = "This value property displays the ship-to label name."
                ' Misc
                .IsValueType = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MaxLength = 8000
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "varchar"
            End With
            S.Add(pi)

            ' ActualAmount is required and has an empty description, so only its caption "Inv.
            ' Amount" describes it to users.
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' Basic characteristics
                .Name = "ActualAmount"
                .ColumnName = "actual_amount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                ' Display
                .Caption = "Inv. Amount"
                .Description = ""
                ' Misc
                .IsValueType = True
                ' Validation
                .IsRequired = True
                ' Database
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Normal
                ' Format
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                ' Access
                .AccessModifier = AccessModifiers.[ReadOnly]
                .TypeRef = "AMOUNT"
            End With
            S.Add(pi)

            ' The schema is added to the list's schema collection only after all of its properties
            ' have been added to S.
            Me.Schemas.Add(S)

        End Sub


#Region " Class Methods "

        ''' <summary>
        ''' Shared, so binding code can get column descriptors without creating a list. It resolves
        ''' the concrete item type, prefers a public static PropertyDescriptors method on that type
        ''' or its base classes, and otherwise falls back to TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim Result As System.ComponentModel.PropertyDescriptorCollection
            Dim tType As Type
            Dim mInfo As System.Reflection.MethodInfo
            tType = App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView))
            ' FlattenHierarchy lets an inherited static method be found; GetMethod looks the
            ' method up by name alone, so several public static overloads with this name would
            ' make it throw an ambiguous-match exception.
            mInfo = tType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mInfo Is Nothing Then
                ' With no custom method, the descriptors come from the type's public properties as
                ' reported by TypeDescriptor.
                Result = System.ComponentModel.TypeDescriptor.GetProperties(tType)
            Else
                ' The method is invoked with no instance and no arguments, so only a parameterless
                ' static method can succeed here; its result is cast to the descriptor collection
                ' type.
                Result = CType(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

            Return Result

        End Function

#End Region

    End Class

End Namespace
