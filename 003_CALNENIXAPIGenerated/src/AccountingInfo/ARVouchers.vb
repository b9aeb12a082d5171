' Defines a bindable, serializable collection of AR voucher business objects, whose list and item
' types and whose column and relationship layout are set up by two overridden initialization
' methods. InitializeClass fills the protected _ListInterface, _ListType, _ItemInterface and
' _ItemType fields. InitializeSchema then reads _ListInterface to name a single schema that maps
' properties to FAR_VOUCHER columns, declares links to related lists and adds values that have no
' column. The typed members Item, Fill, Add, AddNew, CreateNew and Remove forward to the base
' collection, casting between IBusinessObject and IARVoucher. The five refund members throw, and
' the shared PropertyDescriptors reports binding descriptors for the item type the application
' maps to IARVoucher.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX

Namespace AccountingInfo

    ''' <summary>
    ''' Serializable pairs with the (info, context) constructor further down, which the runtime
    ''' formatter calls when it rebuilds an instance. ListBindable and Bindable mark the collection
    ''' for data binding, and Description is the text designers show for it. Implementing
    ''' IARVouchers gives callers that hold only the interface the typed members declared in this
    ''' class.
    ''' </summary>
    <Serializable(),
     ListBindable(True),
     Description("A collection of ARVoucher objects."),
     Bindable(True)>
    Public Class ARVouchers
        Inherits BusinessObjectCollection
        Implements API.AccountingInfo.IARVouchers


#Region " Public Constructors "

        '*************************************************
        '*                                               *
        '*             Constructors                      *
        '*                                               *
        '*************************************************

        Public Sub New()

            ' Nothing is passed on here: no organization, unit, name or parent. Name can therefore
            ' be empty at this point, and InitializeClass puts the ARVouchers default in its place
            ' when it is.
            MyBase.New()

        End Sub

        ''' <summary>
        ''' The organization and organization unit ids are passed in as plain strings. The schema
        ''' below later declares OrganizationId and OrganizationUnitId as required, upper-cased and
        ''' at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                       ByVal OrgUnitId As String)

            ' The two strings go to the base exactly as given, with no trimming, upper-casing or
            ' length check at this level.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Builds the collection with a name and a parent typed only as IBusinessObject, so any
        ''' business object type can be passed as the parent.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As IBusinessObject)

            ' The parent reference is not checked for Nothing here, and the base receives whatever
            ' the caller supplied.
            MyBase.New(Name, ParentObject)

        End Sub

#End Region

#Region " Serialization Constructors "

        ''' <summary>
        ''' The formatter finds this constructor by reflection during deserialization. Its two
        ''' parameter types must stay SerializationInfo and StreamingContext for that lookup to
        ''' succeed.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)

            ' This forwards the serialization data to the base constructor so a deserialized
            ' collection is rebuilt by the base class.
            MyBase.New(info, context)

        End Sub

#End Region

#Region "Initialization"

        ''' <summary>
        ''' Initializes the collection name, interfaces, types and schemas.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A name passed to the (Name, ParentObject) constructor is kept. The default
            ' "ARVouchers" applies only when the name is empty.
            If Name.Length = 0 Then Name = "ARVouchers"
            ' The value is the AccountingInfo member of NamespaceEnum, which matches the
            ' AccountingInfo namespace this class is declared in.
            CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo

            ' _ListInterface is both the key for the type lookup two lines down and the source of
            ' the schema name. InitializeSchema sets the schema's Name to this interface's
            ' FullName.
            _ListInterface = GetType(API.AccountingInfo.IARVouchers)
            ' The concrete list and item types are looked up from the interfaces at run time and
            ' are not fixed to this class. Whatever type the application maps to IARVouchers and
            ' IARVoucher is what gets created and cast.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            ' The item interface is fixed to IARVoucher. Item, AddNew and CreateNew all cast to
            ' it, so whatever type is resolved on the next line has to implement IARVoucher for
            ' those casts to succeed.
            _ItemInterface = GetType(API.AccountingInfo.IARVoucher)
            ' This is the same kind of lookup as for the list type, and the result is kept in
            ' _ItemType. PropertyDescriptors further down does not read this field and makes its
            ' own lookup.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Methods "

        '*************************************************
        '*                                               *
        '*                  Methods                      *
        '*                                               *
        '*************************************************

        Public Overloads ReadOnly Property Item(nIndex As Integer) As API.AccountingInfo.IARVoucher Implements API.AccountingInfo.IARVouchers.Item
            Get
                ' Valid indexes are 0 to Items.Count - 1. Anything outside returns Nothing and
                ' does not throw, so with 3 items both -1 and 3 give Nothing, and callers must
                ' test for it.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' MyBase.Item hands back the element as the base type. CType converts it to
                    ' IARVoucher and throws InvalidCastException if the stored object does not
                    ' implement that interface.
                    Return CType(MyBase.Item(nIndex), API.AccountingInfo.IARVoucher)
                Else
                    ' The bound uses Items.Count at the moment of the call, so an index that was
                    ' valid before an item was removed can fall into this branch afterwards.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Overloads keeps the base Fill signatures callable next to this one, and the
        ''' parameterless Fill() call below relies on that. Overridable lets a derived collection
        ''' change how a voucher is loaded by its number.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal VoucherNumber As Int64) Implements API.AccountingInfo.IARVouchers.Fill

            ' Reset runs before Add so that this load uses only the voucher-number condition and
            ' not conditions left over from an earlier Fill.
            Filter.Reset()
            ' The Int64 is passed as text, so 12345 becomes "12345". VoucherNumber is the only key
            ' column declared in the schema below.
            Filter.Add("VoucherNumber", CStr(VoucherNumber))

            ' The parameterless base Fill loads using the Filter set up just above.
            Fill()

        End Sub

        ''' <summary>
        ''' Returns Count - 1, which is the new item's index when the base Add appends to the end.
        ''' After adding to a list of 4 items it returns 4.
        ''' </summary>
        Function Add(ByVal Item As API.AccountingInfo.IARVoucher) As Integer Implements API.AccountingInfo.IARVouchers.Add

            ' The voucher is cast up to IBusinessObject for the base Add. A Nothing argument
            ' passes through this cast unchanged, and the base decides what happens to it.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Count is read only after the add has finished. On an empty collection, the first
            ' call to Add therefore returns 0.
            Return Count - 1

        End Function

        ''' <summary>
        ''' AddNew leaves both creating the object and adding it to the base AddNew. Only CreateNew
        ''' below sets IsNewObjectFlag in this class.
        ''' </summary>
        Function AddNew() As API.AccountingInfo.IARVoucher Implements API.AccountingInfo.IARVouchers.AddNew
            ' DirectCast throws an InvalidCastException if the base returns an object that does
            ' not implement IARVoucher.
            Return DirectCast(MyBase.AddNew(), API.AccountingInfo.IARVoucher)
        End Function

        ''' <summary>
        ''' CreateNew gets its object from BaseCreateNew, not from AddNew. Nothing in this method
        ''' adds the object to the collection.
        ''' </summary>
        Function CreateNew() As API.AccountingInfo.IARVoucher Implements API.AccountingInfo.IARVouchers.CreateNew
            ' The object is marked as new with IsNewObjectFlag before it is handed back to the
            ' caller.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set through the IBusinessObject reference that BaseCreateNew returned,
            ' before the cast to the voucher interface on the next line.
            obj.IsNewObjectFlag = True
            ' CType throws InvalidCastException if the created object does not implement
            ' IARVoucher. In that case the flag has already been set on an object the caller never
            ' receives.
            Return CType(obj, API.AccountingInfo.IARVoucher)
        End Function

        ''' <summary>
        ''' Shadows hides the base Remove only for callers holding this type or IARVouchers. A call
        ''' through a base-typed reference still reaches the base Remove directly.
        ''' </summary>
        Public Shadows Sub Remove(item As API.AccountingInfo.IARVoucher) Implements API.AccountingInfo.IARVouchers.Remove
            ' Nothing here checks whether the item is in the collection. The cast reference is
            ' handed straight to the base Remove, and any outcome for a missing item comes from
            ' there.
            MyBase.Remove(CType(item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' This method and the four refund methods after it always throw NotImplementedException on
        ''' this class. They are Overridable so a derived type can supply the behaviour, and calling
        ''' them on an ARVouchers that does not override them fails at run time.
        ''' </summary>
        Public Overridable Function CreateRefundForSingleReceiptAndOrderLine(ReceiptNumber As Integer, OrderNumber As String, OrderLineNumber As Integer, OrderLineAmountToRefund As Decimal, Optional AddToCurrentCollection As Boolean = False, Optional RefundEntireAvailableAmount As Boolean = False) As API.AccountingInfo.IARVouchers Implements API.AccountingInfo.IARVouchers.CreateRefundForSingleReceiptAndOrderLine
            ' None of the six parameters is read in this class. The two Optional switches,
            ' AddToCurrentCollection and RefundEntireAvailableAmount, both default to False, so a
            ' derived override sees False when a caller leaves them out.
            Throw New NotImplementedException(" CreateRefundForSingleReceiptAndOrderLine is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This signature takes three Decimal and Integer arrays, check and pre-settled switches,
        ''' card details typed as ICreditCard and a receipt refund amount. In this class the call
        ''' throws before any of them is looked at.
        ''' </summary>
        Public Overridable Function CreateRefundForSingleReceiptAndMultipleOrderLines(ReceiptNumber As Integer, OrderNumber As String, OrderLineNumbers As Integer(), OrderLineAmountToRefund As Decimal(), IsCheckRefund As Boolean, IsPreSettled As Boolean, CreditCardInfo As Core.ICCProcessingInterface.ICreditCard, ReceiptRefundAmount As Decimal, ActualOrderLineAmountAvailables As Decimal()) As API.AccountingInfo.IARVouchers Implements API.AccountingInfo.IARVouchers.CreateRefundForSingleReceiptAndMultipleOrderLines
            ' The exception message names the method, so a caller's log shows which refund entry
            ' point was reached when the call failed.
            Throw New NotImplementedException(" CreateRefundForSingleReceiptAndMultipleOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Only an order number is taken here, as a String. The result would be an IARVouchers
        ''' list, but this class returns nothing because it throws first.
        ''' </summary>
        Public Overridable Function CreateRefundForEntireOrder(OrderNumber As String) As API.AccountingInfo.IARVouchers Implements API.AccountingInfo.IARVouchers.CreateRefundForEntireOrder
            ' The message follows the same pattern as the other refund members and names
            ' CreateRefundForEntireOrder.
            Throw New NotImplementedException(" CreateRefundForEntireOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The receipt is identified only by an Integer receipt number, with no order or line
        ''' arguments.
        ''' </summary>
        Public Overridable Function CreateRefundForEntireReceipt(ReceiptNumber As Integer) As API.AccountingInfo.IARVouchers Implements API.AccountingInfo.IARVouchers.CreateRefundForEntireReceipt
            ' The throw happens on every call, whatever ReceiptNumber is passed.
            Throw New NotImplementedException(" CreateRefundForEntireReceipt is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' ReverseRefund takes a voucher number as Long, the same width as the Int64 VoucherNumber
        ''' column, and returns a String instead of a voucher list like the four create methods.
        ''' </summary>
        Public Overridable Function ReverseRefund(VoucherNumber As Long) As String Implements API.AccountingInfo.IARVouchers.ReverseRefund
            ' No voucher is looked up or changed before this throw.
            Throw New NotImplementedException(" ReverseRefund is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region " Schema Definition ( BOSchemaGen ) "

        ''' <summary>
        ''' Properties are added in a fixed order: stored columns first, then the two code
        ''' properties, then the five relationship lists, and last the properties with no column.
        ''' Property names used in relationship pairs must match the names registered above them.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' A fresh Schema is built on each call. It is registered in Schemas only at the very
            ' end, so an exception part way through leaves nothing from this call registered.
            Dim MySchema As ISchema = New Schema

            ' InitializeClass must run before this method. It sets _ListInterface, and if that is
            ' still Nothing, reading FullName here throws a NullReferenceException before any
            ' property is registered.
            MySchema.Name = _ListInterface.FullName
            ' ItemCaption is the label for a single voucher. It is separate from the Name taken
            ' from the list interface on the line above.
            MySchema.ItemCaption = "AR Voucher"
            ' Every property below that has a ColumnName maps to a column of this table.
            MySchema.TableName = "FAR_VOUCHER"
            ' Table is the DatabaseObjectTypeEnum member chosen for FAR_VOUCHER.
            MySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' VoucherNumber is the first and only key position. It is auto-numbered with the
            ' number generated up front, and it is required within 0 to 999999999999, which is
            ' twelve digits.
            Dim opiVoucherNumber As New LongValuePropertyInfo With {
                            .Name = "VoucherNumber",
                            .ColumnName = "VOUCHER_NO",
                            .Type = GetType(Int64),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Voucher Number",
                            .Description = "This value property displays the voucher number.",
                            .IsValueType = True,
                            .IsAutoNumbered = True,
                            .IsNumberGeneratedUpfront = True,
                            .IsRequired = True,
                            .KeyPosition = 1,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MinValue = 0,
                            .MaxValue = 999999999999,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "NUMERIC_ID"
                        }
            ' VoucherNumber cannot change once saved. The event details, transactions and card
            ' answers below all match on it, so a changed number would leave them pointing at a
            ' voucher that no longer has it.
            opiVoucherNumber.IsReadOnly.OnUpdate = True

            ' The relationship pairs further down refer to this property by the string
            ' VoucherNumber. Renaming it here means renaming it in those pairs, and in the
            ' Filter.Add call in Fill, as well.
            MySchema.Add(opiVoucherNumber)

            ' ORG_ID holds at most 8 characters and is upper-cased. Together with
            ' OrganizationUnitId and VoucherNumber it selects the card answers.
            Dim opiOrganizationId As New StringValuePropertyInfo With {
                            .Name = "OrganizationId",
                            .ColumnName = "ORG_ID",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Organization Id",
                            .Description = "This value property displays the organization's ID.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = 8,
                            .Capitalization = CapitalizationRuleEnum.ToUpper,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "ORG"
                        }

            ' OrganizationId is required, but it has no key position and no read-only rule on
            ' update. VoucherNumber therefore stays the only key in this schema.
            MySchema.Add(opiOrganizationId)

            ' The same 8-character, upper-cased rule as OrganizationId applies here.
            Dim opiOrganizationUnitId As New StringValuePropertyInfo With {
                            .Name = "OrganizationUnitId",
                            .ColumnName = "ORG_UNIT_ID",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Organization Unit Id",
                            .Description = "This value property displays the Org Unit ID.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = 8,
                            .Capitalization = CapitalizationRuleEnum.ToUpper,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "ORG"
                        }

            ' OrganizationId and OrganizationUnitId appear as separate pairs in the card-answer
            ' relationship, so a change to either name here has to be carried over there.
            MySchema.Add(opiOrganizationUnitId)

            ' MaxLength is read from CustomerIDLength once, when this schema is built. A later
            ' change to that runtime parameter does not reach a schema that already exists. Left
            ' padding with "0" turns "123" into "00000123" when the length is 8.
            Dim opiMasterCustomerId As New StringValuePropertyInfo With {
                            .Name = "MasterCustomerId",
                            .ColumnName = "MASTER_CUSTOMER_ID",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Master Customer Id",
                            .Description = "This value property displays the master customer ID.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
                            .Capitalization = CapitalizationRuleEnum.ToUpper,
                            .PaddingDirection = StringPaddingDirectionEnum.Left,
                            .PaddingCharacter = "0"c,
                            .PaddingPrefix = "",
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "CUSTOMER_ID"
                        }

            ' MasterCustomerId appears in both the customer relationship and the address-detail
            ' relationship further down, matched by the same name on the target side.
            MySchema.Add(opiMasterCustomerId)

            ' The sub customer id is required, lies between 0 and 999, and defaults to 0.
            Dim opiSubCustomerId As New IntegerValuePropertyInfo With {
                            .Name = "SubCustomerId",
                            .ColumnName = "SUB_CUSTOMER_ID",
                            .Type = GetType(System.Int32),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Sub Customer Id",
                            .Description = "This value property displays the subcustomer ID.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .DefaultValue = 0,
                            .MinValue = 0,
                            .MaxValue = 999,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "SUB_SEQUENCE"
                        }

            ' SubCustomerId also appears in both the customer and the address-detail pairs. The
            ' default of 0 gives a voucher created without one a value to take part in those
            ' matches.
            MySchema.Add(opiSubCustomerId)

            ' TransactionDate is required but has no default, so a new voucher needs it set before
            ' the required rule is satisfied.
            Dim opiTransactionDate As New DateValuePropertyInfo With {
                            .Name = "TransactionDate",
                            .ColumnName = "TXN_DATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Transaction Date",
                            .Description = "This value property displays the transaction date.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "datetime"
                        }
            ' The transaction date is fixed after the first save.
            opiTransactionDate.IsReadOnly.OnUpdate = True

            ' At this point the first six stored columns, VoucherNumber through TransactionDate,
            ' are all registered.
            MySchema.Add(opiTransactionDate)

            ' Refund amounts are kept non-negative, from 0 up to 9999999999999.99: thirteen whole
            ' digits and two decimals.
            Dim opiRefundAmount As New DecimalValuePropertyInfo With {
                            .Name = "RefundAmount",
                            .ColumnName = "REFUND_AMOUNT",
                            .Type = GetType(System.Decimal),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Refund Amount",
                            .Description = "This value property displays the refund amount.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MinValue = 0D,
                            .MaxValue = 9999999999999.99D,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "AMOUNT",
                            .IsAvailableforAdvancedSearch = True
                        }
            ' Once a voucher is saved, its refund amount cannot be edited in place.
            opiRefundAmount.IsReadOnly.OnUpdate = True

            ' RefundAmount is one of five properties marked IsAvailableforAdvancedSearch. The
            ' others are PrintDate, CheckNumber, CheckDate and VoucherStatusCode.
            MySchema.Add(opiRefundAmount)

            ' Comments are optional, up to 2000 characters, and load at Medium priority instead of
            ' with the key fields.
            Dim opiComments As New StringValuePropertyInfo With {
                            .Name = "Comments",
                            .ColumnName = "COMMENTS",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Comments",
                            .Description = "This value property displays any comments.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium,
                            .MaxLength = 2000,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "COMMENTS_LONG"
                        }

            ' Comments has no Capitalization rule, so its text keeps the case in which it was
            ' entered, unlike the id and user columns.
            MySchema.Add(opiComments)

            ' PrintDate is optional, has no read-only rule and loads at Medium priority like
            ' Comments. It can be set or changed after the voucher is saved.
            Dim opiPrintDate As New DateValuePropertyInfo With {
                            .Name = "PrintDate",
                            .ColumnName = "PRINT_DATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Print Date",
                            .Description = "This value property displays the print date.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "datetime",
                            .IsAvailableforAdvancedSearch = True
                        }

            ' PrintDate and Comments are the only two properties here that load at Medium
            ' priority.
            MySchema.Add(opiPrintDate)

            ' CreditCardFlag defaults to False.
            Dim opiCreditCardFlag As New BooleanValuePropertyInfo With {
                            .Name = "CreditCardFlag",
                            .ColumnName = "CREDIT_CARD_FLAG",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Paid by Credit Card",
                            .Description = "This value property allows for the setting of the Credit Card flag.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .DefaultValue = False,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "YES_NO"
                        }

            ' CreditCardFlag can still be edited after a save, while PayPalFlag further down is
            ' fixed on update.
            MySchema.Add(opiCreditCardFlag)

            ' The authorization string has no capitalization or padding rule and is limited to 20
            ' characters.
            Dim opiCCAuthorization As New StringValuePropertyInfo With {
                            .Name = "CCAuthorization",
                            .ColumnName = "CC_AUTHORIZATION",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "CC Authorization",
                            .Description = "This value property displays the credit card's authorization number.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = 20,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "varchar"
                        }

            ' CCAuthorization loads Immediate, unlike the four audit columns that load at Low.
            MySchema.Add(opiCCAuthorization)

            ' CheckNumber is text, not a number, so leading zeros and letters are kept as entered,
            ' up to 20 characters.
            Dim opiCheckNumber As New StringValuePropertyInfo With {
                            .Name = "CheckNumber",
                            .ColumnName = "CHECK_NO",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Check Number",
                            .Description = "This value property displays the check number.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = 20,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "varchar",
                            .IsAvailableforAdvancedSearch = True
                        }

            ' CheckNumber is searchable, while the authorization string above is not.
            MySchema.Add(opiCheckNumber)

            ' CheckDate is optional and searchable like CheckNumber, and neither carries a
            ' read-only rule.
            Dim opiCheckDate As New DateValuePropertyInfo With {
                            .Name = "CheckDate",
                            .ColumnName = "CHECK_DATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Check Date",
                            .Description = "This value property displays the check date.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "datetime",
                            .IsAvailableforAdvancedSearch = True
                        }

            ' Both check properties are now in the schema, and neither one is required.
            MySchema.Add(opiCheckDate)

            ' The customer address id is optional and uses the same twelve-digit range as
            ' VoucherNumber.
            Dim opiCustomerAddressId As New LongValuePropertyInfo With {
                            .Name = "CustomerAddressId",
                            .ColumnName = "CUS_ADDRESS_ID",
                            .Type = GetType(Int64),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Customer Address Id",
                            .Description = "This value property displays the customer address ID.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .PropertySequenceNumber = 1,
                            .MinValue = 0,
                            .MaxValue = 999999999999,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "NUMERIC_ID"
                        }

            ' CustomerAddressId is the only property in this schema with PropertySequenceNumber
            ' set, and it is set to 1. It is also the first pair in the address-detail
            ' relationship.
            MySchema.Add(opiCustomerAddressId)

            ' AddedBy is required, upper-cased and at most 20 characters. The other three audit
            ' columns are optional, and all four load at Low priority.
            Dim opiAddedBy As New StringValuePropertyInfo With {
                            .Name = "AddedBy",
                            .ColumnName = "ADDOPER",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "AddedBy",
                            .Description = "This value property displays the name of the person who added the record.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                            .MaxLength = 20,
                            .Capitalization = CapitalizationRuleEnum.ToUpper,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "USER_ID"
                        }

            ' AddedBy is the only one of the four audit properties marked IsRequired.
            MySchema.Add(opiAddedBy)

            ' AddedOn has no default in this schema and, like AddedBy, no read-only rule on
            ' update.
            Dim opiAddedOn As New DateValuePropertyInfo With {
                            .Name = "AddedOn",
                            .ColumnName = "ADDDATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "AddedOn",
                            .Description = "This value property displays the date the record was added.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "datetime"
                        }

            ' AddedBy and AddedOn are registered as a pair, followed by ChangedBy and ChangedOn.
            MySchema.Add(opiAddedOn)

            ' ChangedBy follows the same 20-character upper-case rule as AddedBy but is optional.
            Dim opiChangedBy As New StringValuePropertyInfo With {
                            .Name = "ChangedBy",
                            .ColumnName = "MODOPER",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "ChangedBy",
                            .Description = "This value property displays the name of the person who last modified the record.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                            .MaxLength = 20,
                            .Capitalization = CapitalizationRuleEnum.ToUpper,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "USER_ID"
                        }

            ' Both user columns use TypeRef USER_ID.
            MySchema.Add(opiChangedBy)

            ' ChangedOn is optional and has no default, like AddedOn.
            Dim opiChangedOn As New DateValuePropertyInfo With {
                            .Name = "ChangedOn",
                            .ColumnName = "MODDATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "ChangedOn",
                            .Description = "This value property displays the date the record was last modified.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "datetime"
                        }

            ' All four audit properties load at Low priority, which no other property in this
            ' schema uses.
            MySchema.Add(opiChangedOn)

            ' ConcurrencyId loads Immediate, unlike the audit columns, and uses the twelve-digit
            ' range from 0 to 999999999999. It has no default and is not required.
            Dim opiConcurrencyId As New LongValuePropertyInfo With {
                            .Name = "ConcurrencyId",
                            .ColumnName = "CONCURRENCY_ID",
                            .Type = GetType(Int64),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Concurrency Id",
                            .Description = "This value property displays the concurrency ID.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MinValue = 0,
                            .MaxValue = 999999999999,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "CONCURRENCY_ID"
                        }

            ' ConcurrencyId has no read-only rule on update in this schema.
            MySchema.Add(opiConcurrencyId)

            ' The AP transaction number defaults to 0 and uses the twelve-digit range.
            Dim opiAPTransactionNumber As New LongValuePropertyInfo With {
                            .Name = "APTransactionNumber",
                            .ColumnName = "AP_TXN_NO",
                            .Type = GetType(Int64),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "AP Transaction Number",
                            .Description = "This value property displays the AP transaction number.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .DefaultValue = 0,
                            .MinValue = 0,
                            .MaxValue = 999999999999,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "NUMERIC_ID"
                        }

            ' APTransactionNumber is optional and has no read-only rule, so it can be filled in
            ' after the voucher is first saved.
            MySchema.Add(opiAPTransactionNumber)

            ' ActualRefundAmount has the same range as RefundAmount and is also required.
            Dim opiActualRefundAmount As New DecimalValuePropertyInfo With {
                            .Name = "ActualRefundAmount",
                            .ColumnName = "ACTUAL_REFUND_AMOUNT",
                            .Type = GetType(System.Decimal),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Refund Amount",
                            .Description = "This value property displays the actual receipt amount.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MinValue = 0D,
                            .MaxValue = 9999999999999.99D,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "AMOUNT"
                        }
            ' Like RefundAmount and TransactionDate, this value is fixed once the voucher is
            ' saved.
            opiActualRefundAmount.IsReadOnly.OnUpdate = True

            ' After this line, four stored properties carry IsReadOnly.OnUpdate: VoucherNumber,
            ' TransactionDate, RefundAmount and ActualRefundAmount. PayPalFlag is added as the
            ' fifth further down.
            MySchema.Add(opiActualRefundAmount)

            ' CurrencyCode has no MaxLength, capitalization rule or default in this schema.
            Dim opiCurrencyCode As New StringValuePropertyInfo With {
                            .Name = "CurrencyCode",
                            .ColumnName = "CURRENCY_CODE",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Currency",
                            .Description = "This value property displays the currency code.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "AMOUNT"
                        }

            ' CurrencyCode is optional, while ExchangeRate just below is required.
            MySchema.Add(opiCurrencyCode)

            ' ExchangeRate is required and defaults to 1, so a voucher created without a rate
            ' still has a value for this column.
            Dim opiExchangeRate As New DecimalValuePropertyInfo With {
                            .Name = "ExchangeRate",
                            .ColumnName = "XRATE",
                            .Type = GetType(System.Decimal),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "X-Rate",
                            .Description = "This value property displays the exchange rate.",
                            .IsValueType = True,
                            .IsRequired = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .DefaultValue = 1,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "AMOUNT"
                        }

            ' ExchangeRate has no MinValue or MaxValue, unlike the two refund amounts, so the
            ' schema puts no bounds on it beyond its Decimal type.
            MySchema.Add(opiExchangeRate)

            ' ExchangeRateDate is optional and has no default, even though ExchangeRate itself
            ' defaults to 1.
            Dim opiExchangeRateDate As New DateValuePropertyInfo With {
                            .Name = "ExchangeRateDate",
                            .ColumnName = "XRATE_DATE",
                            .Type = GetType(System.DateTime),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "X-Rate Date",
                            .Description = "This value property displays the exchange rate date.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "AMOUNT"
                        }

            ' Both exchange-rate properties load at Immediate priority.
            MySchema.Add(opiExchangeRateDate)

            ' The settlement number is limited to 12 characters, shorter than the 20 allowed for
            ' the authorization and check number.
            Dim opiCCSettlementNumber As New StringValuePropertyInfo With {
                            .Name = "CCSettlementNumber",
                            .ColumnName = "CC_SETTLEMENT_NO",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Settlement Number",
                            .Description = "This value property displays the settlement number.",
                            .IsValueType = True,
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .MaxLength = 12,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "varchar"
                        }

            ' CCSettlementNumber has no capitalization rule and is not read-only on update.
            MySchema.Add(opiCCSettlementNumber)

            ' PayPalFlag has no DefaultValue, while CreditCardFlag defaults to False.
            Dim opiPayPalFlag As New BooleanValuePropertyInfo With {
                            .Name = "PayPalFlag",
                            .ColumnName = "PAYPAL_FLAG",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Paid by PayPal Express Checkout",
                            .Description = "This value property displays the paypal flag.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend,
                            .TypeRef = "YES_NO"
                        }
            ' PayPalFlag is also fixed after the first save. Unlike the other stored columns, it
            ' sets no DatabaseFillPriority.
            opiPayPalFlag.IsReadOnly.OnUpdate = True

            ' PayPalFlag is the last stored data column. The two code properties come next.
            MySchema.Add(opiPayPalFlag)

            ' Allowed values come from the code table entries with subsystem FAR and type
            ' VOUCHER_STATUS. A status is required on every voucher.
            Dim opiVoucherStatusCode As New CodePropertyInfo With {
                            .Name = "VoucherStatusCode",
                            .ColumnName = "VOUCHER_STATUS_CODE",
                            .IsValueType = True,
                            .PropertyType = PropertyTypeEnum.CodeProperty,
                            .Type = GetType(AppCode),
                            .Caption = "Voucher Status Code",
                            .Description = "This code property displays the Voucher Status codes.",
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .IsRequired = True,
                            .IsAvailableforAdvancedSearch = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' Each CodeParameter gives a parameter name and its value. The third argument is False
            ' on all four code parameters in this schema.
            opiVoucherStatusCode.Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
            opiVoucherStatusCode.Parameters.Add(New CodeParameter("Type", "VOUCHER_STATUS", False))

            ' VoucherStatusCode is typed as AppCode rather than String, so the property holds a
            ' code object, not plain text.
            MySchema.Add(opiVoucherStatusCode)

            ' Address type codes come from subsystem CUS, type ADDRESS_TYPE. This code is
            ' optional, but it is one of the four values used to find the address detail.
            Dim opiAddressTypeCode As New CodePropertyInfo With {
                            .Name = "AddressTypeCode",
                            .ColumnName = "ADDRESS_TYPE_CODE",
                            .IsValueType = True,
                            .PropertyType = PropertyTypeEnum.CodeProperty,
                            .Type = GetType(AppCode),
                            .Caption = "Address Type Code",
                            .Description = "This code property displays the Address Type codes.",
                            .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' The Subsystem parameter for this code is CUS, not the FAR used by the voucher
            ' status.
            opiAddressTypeCode.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            ' The Type parameter is added after Subsystem, in the same order as for
            ' VoucherStatusCode.
            opiAddressTypeCode.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))

            ' AddressTypeCode is the fourth and last pair in the address-detail relationship
            ' further down.
            MySchema.Add(opiAddressTypeCode)

            ' The three lists keyed by VoucherNumber use MinOccurs 0 and MaxOccurs 0, while the
            ' customer and address lists use MaxOccurs 1.
            Dim opiApplicationEventDetails As New ListPropertyInfo With {
                            .Name = "ApplicationEventDetails",
                            .Type = GetType(API.ApplicationInfo.IApplicationEventDetails),
                            .PropertyType = PropertyTypeEnum.ListProperty,
                            .Caption = "",
                            .Description = "This list property displays the application event details.",
                            .IsValueType = False,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' For this list, TargetCollectionInterface is the same interface as Type. The
            ' address-detail and customer lists differ in that respect.
            opiApplicationEventDetails.Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationEventDetails)
            ' MinOccurs 0 means a voucher is not required to have any event details.
            opiApplicationEventDetails.Relationship.MinOccurs = 0
            opiApplicationEventDetails.Relationship.MaxOccurs = 0

            ' Each RelationshipPair names the property on this side, the property on the target
            ' side, a True flag and a ValuePropogationFlags value. Reset is used here.
            opiApplicationEventDetails.Relationship.Add(New RelationshipPair("VoucherNumber", "VoucherNumber", True, ValuePropogationFlags.Reset))

            ' Composition here and for Transactions marks these rows as parts of the voucher. The
            ' customer, address and card-answer links below are Aggregation.
            opiApplicationEventDetails.Relationship.RelationshipType = RelationshipTypeEnum.Composition

            ' ApplicationEventDetails is the first of the five relationship lists registered.
            MySchema.Add(opiApplicationEventDetails)

            ' Transactions is set up the same way as ApplicationEventDetails: the same occurrence
            ' limits, a single VoucherNumber pair with Reset, and Composition.
            Dim opiTransactions As New ListPropertyInfo With {
                            .Name = "Transactions",
                            .Type = GetType(API.AccountingInfo.IARTransactions),
                            .PropertyType = PropertyTypeEnum.ListProperty,
                            .Caption = "",
                            .Description = "This list property displays the transactions.",
                            .IsValueType = False,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' The target collection here is IARTransactions, the same interface given as Type
            ' above.
            opiTransactions.Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactions)
            opiTransactions.Relationship.MinOccurs = 0
            opiTransactions.Relationship.MaxOccurs = 0

            ' Transactions are linked on VoucherNumber alone, with no organization columns in the
            ' match.
            opiTransactions.Relationship.Add(New RelationshipPair("VoucherNumber", "VoucherNumber", True, ValuePropogationFlags.Reset))

            opiTransactions.Relationship.RelationshipType = RelationshipTypeEnum.Composition

            ' Both Composition lists are now registered. The remaining three links are
            ' Aggregation.
            MySchema.Add(opiTransactions)

            ' Type is the single-item interface while the relationship targets the collection
            ' interface. This matches MaxOccurs 1: at most one related address detail.
            Dim opiCustomerAddressDetailInfo As New ListPropertyInfo With {
                            .Name = "CustomerAddressDetailInfo",
                            .Type = GetType(API.CustomerInfo.ICustomerAddressDetail),
                            .PropertyType = PropertyTypeEnum.ListProperty,
                            .Caption = "Customer Address Detail Information",
                            .Description = "This list property displays the customer addres detail information.",
                            .IsValueType = False,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' The target collection is ICustomerAddressDetails, the collection form of the
            ' single-item Type above.
            opiCustomerAddressDetailInfo.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerAddressDetails)
            ' MinOccurs 0 lets a voucher have no address detail at all.
            opiCustomerAddressDetailInfo.Relationship.MinOccurs = 0
            opiCustomerAddressDetailInfo.Relationship.MaxOccurs = 1

            ' The address detail is matched on all four values together: address id, master and
            ' sub customer id, and address type code. A voucher with only CustomerAddressId set
            ' does not identify the row alone.
            opiCustomerAddressDetailInfo.Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.Set))
            ' MasterCustomerId is the second of the four address-detail pairs, with the same Set
            ' flag as the first.
            opiCustomerAddressDetailInfo.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Set))
            ' SubCustomerId is the third address-detail pair, and the only numeric one besides
            ' CustomerAddressId.
            opiCustomerAddressDetailInfo.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Set))
            ' All four address-detail pairs use ValuePropogationFlags.Set. Every other pair in
            ' this schema uses Reset.
            opiCustomerAddressDetailInfo.Relationship.Add(New RelationshipPair("AddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.Set))

            ' Aggregation here is the same relationship type used for the customer and card-answer
            ' lists below.
            opiCustomerAddressDetailInfo.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation

            ' CustomerAddressDetailInfo has a non-empty Caption, unlike the two Composition lists,
            ' which have empty captions.
            MySchema.Add(opiCustomerAddressDetailInfo)

            ' As with the address detail, Type is the single ICustomer, and MaxOccurs 1 allows at
            ' most one customer for a voucher.
            Dim opiCustomerInfo As New ListPropertyInfo With {
                            .Name = "CustomerInfo",
                            .Type = GetType(API.CustomerInfo.ICustomer),
                            .PropertyType = PropertyTypeEnum.ListProperty,
                            .Caption = "Customer",
                            .Description = "This list property displays the customer's information.",
                            .IsValueType = False,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' The target collection is ICustomers, while Type above is the single ICustomer.
            opiCustomerInfo.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
            ' A voucher may have no linked customer, because MinOccurs is 0.
            opiCustomerInfo.Relationship.MinOccurs = 0
            opiCustomerInfo.Relationship.MaxOccurs = 1

            ' The customer is matched on both master and sub customer id, so the sub id default of
            ' 0 takes part in the match.
            opiCustomerInfo.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Reset))
            ' Both customer pairs use Reset, while the address-detail link uses Set for the same
            ' two ids.
            opiCustomerInfo.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Reset))

            ' The customer link is Aggregation, the same as the address-detail link.
            opiCustomerInfo.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation

            ' Two Aggregation lists are registered at this point, and the card-answer list
            ' follows.
            MySchema.Add(opiCustomerInfo)

            ' Type and TargetCollectionInterface are both the ICreditCardReqAnswers collection
            ' interface, as they are for the two Composition lists.
            Dim opiCreditCardReqAnswers As New ListPropertyInfo With {
                            .Name = "CreditCardReqAnswers",
                            .Type = GetType(API.CreditCardInfo.ICreditCardReqAnswers),
                            .PropertyType = PropertyTypeEnum.ListProperty,
                            .Caption = "Credit Card Req Answers",
                            .Description = "This list property displays the credit card request answer information.",
                            .IsValueType = False,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' The target collection for the card answers is the same interface named as Type
            ' above.
            opiCreditCardReqAnswers.Relationship.TargetCollectionInterface = GetType(API.CreditCardInfo.ICreditCardReqAnswers)
            ' MinOccurs 0 lets a voucher have no card answers.
            opiCreditCardReqAnswers.Relationship.MinOccurs = 0
            opiCreditCardReqAnswers.Relationship.MaxOccurs = 0

            ' Card answers are matched on organization, organization unit and voucher number
            ' together, not on voucher number alone.
            opiCreditCardReqAnswers.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Reset))
            ' OrganizationUnitId is the second of the three card-answer pairs.
            opiCreditCardReqAnswers.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Reset))
            ' VoucherNumber is the last card-answer pair, and it uses the same Reset flag as the
            ' two organization pairs.
            opiCreditCardReqAnswers.Relationship.Add(New RelationshipPair("VoucherNumber", "VoucherNumber", True, ValuePropogationFlags.Reset))

            ' The card answers are the third Aggregation link in this schema.
            opiCreditCardReqAnswers.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation

            ' This is the last relationship list. Everything added after it has no ColumnName.
            MySchema.Add(opiCreditCardReqAnswers)

            ' From here on the properties have no ColumnName, so none of them maps to a
            ' FAR_VOUCHER column. They are the transient values their descriptions name.
            Dim opiBalanceAvailableToRefund As New DecimalValuePropertyInfo With {
                            .Name = "BalanceAvailableToRefund",
                            .Type = GetType(System.Decimal),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Available Amount",
                            .Description = "This transient property displays the balance that is available for refund.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend,
                            .DefaultValue = 0
                        }

            ' BalanceAvailableToRefund defaults to 0 and has no MinValue or MaxValue.
            MySchema.Add(opiBalanceAvailableToRefund)

            ' ActualRefundAmountPerReceipt has no range, unlike the stored ActualRefundAmount,
            ' which is bounded from 0 to 9999999999999.99.
            Dim opiActualRefundAmountPerReceipt As New DecimalValuePropertyInfo With {
                            .Name = "ActualRefundAmountPerReceipt",
                            .Type = GetType(System.Decimal),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Current Actual Refund Amount",
                            .Description = "This transient property displays the actual refund amount according to current Xrate balance that is available for refund.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend,
                            .DefaultValue = 0
                        }

            ' Both transient amounts default to 0 and set no DatabaseFillPriority.
            MySchema.Add(opiActualRefundAmountPerReceipt)

            ' ObjectValuePropertyInfo lets a data property carry a whole object, here an
            ' IOrderDetails list. No relationship pairs are defined, so nothing links it to the
            ' voucher by key.
            Dim opiOrderDetails As New ObjectValuePropertyInfo With {
                            .Name = "OrderDetails",
                            .Type = GetType(API.OrderInfo.IOrderDetails),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Order Details",
                            .Description = "This transient property displays the order's details.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' OrderDetails has no DefaultValue, so its starting value comes from the property
            ' type's own handling.
            MySchema.Add(opiOrderDetails)

            ' ReceiptInfo carries one IARReceipt object in the same way, with no key pairs.
            Dim opiReceiptInfo As New ObjectValuePropertyInfo With {
                            .Name = "ReceiptInfo",
                            .Type = GetType(API.AccountingInfo.IARReceipt),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Receipt Info",
                            .Description = "This transient property displays the receipt information.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' ReceiptInfo and OrderDetails are the only object-typed properties besides
            ' CreditCardInfo.
            MySchema.Add(opiReceiptInfo)

            ' PreSettledFlag has no default, unlike IsReversalMode, and it is a separate property
            ' from VoucherPresettledFlag further down.
            Dim opiPreSettledFlag As New BooleanValuePropertyInfo With {
                            .Name = "PreSettledFlag",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Presettled",
                            .Description = "This transient property allows for the setting of the PreSettled flag.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' PreSettledFlag has no ColumnName, so it is not written to FAR_VOUCHER.
            MySchema.Add(opiPreSettledFlag)

            ' PayByCheck is a Boolean without a default, and it is separate from the stored
            ' CheckNumber and CheckDate.
            Dim opiPayByCheck As New BooleanValuePropertyInfo With {
                            .Name = "PayByCheck",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Pay By Check",
                            .Description = "This transient property indicates the receipt is being paid by check.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' PayByCheck is registered before the check pre-cut flag.
            MySchema.Add(opiPayByCheck)

            ' CheckPreCutFlag has no default either.
            Dim opiCheckPreCutFlag As New BooleanValuePropertyInfo With {
                            .Name = "CheckPreCutFlag",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Check Pre Cut",
                            .Description = "This transient property allows for the setting of the Check Pre-Cut flag.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' Three transient Boolean flags are registered at this point.
            MySchema.Add(opiCheckPreCutFlag)

            ' CreditCardInfo uses the same ICreditCard type as the CreditCardInfo parameter of
            ' CreateRefundForSingleReceiptAndMultipleOrderLines.
            Dim opiCreditCardInfo As New ObjectValuePropertyInfo With {
                            .Name = "CreditCardInfo",
                            .Type = GetType(Core.ICCProcessingInterface.ICreditCard),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Credit Card Info",
                            .Description = "This transient property displays the credit card information.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' CreditCardInfo has no ColumnName, so the card details held here are not mapped to
            ' any FAR_VOUCHER column.
            MySchema.Add(opiCreditCardInfo)

            ' AllowForcedRefund is a Boolean with no default.
            Dim opiAllowForcedRefund As New BooleanValuePropertyInfo With {
                            .Name = "AllowForcedRefund",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Allow Forced Refund",
                            .Description = " ",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' AllowForcedRefund is registered without any relationship or range settings.
            MySchema.Add(opiAllowForcedRefund)

            ' IsReversalMode defaults to False.
            Dim opiIsReversalMode As New BooleanValuePropertyInfo With {
                            .Name = "IsReversalMode",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Is Reversal Mode",
                            .Description = "",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend,
                            .DefaultValue = False
                        }

            ' IsReversalMode and BalanceAvailableToRefund are the only transient properties that
            ' set a DefaultValue besides ActualRefundAmountPerReceipt.
            MySchema.Add(opiIsReversalMode)

            ' VoucherPresettledFlag is a separate property from PreSettledFlag above. Setting one
            ' does not change the other through anything shown here.
            Dim opiVoucherPresettledFlag As New BooleanValuePropertyInfo With {
                            .Name = "VoucherPresettledFlag",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "Pre-Settled",
                            .Description = "This transient property displays PreSettled flag of the Voucher.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' VoucherPresettledFlag has no default.
            MySchema.Add(opiVoucherPresettledFlag)

            ' POSTrackData, POSCapability, POSEntryMode, POSCardholderID and POSTerminalID set no
            ' MaxLength, so this schema applies no length rule to them.
            Dim opiPOSTrackData As New StringValuePropertyInfo With {
                            .Name = "POSTrackData",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Track Data",
                            .Description = "This transient property displays the point of salel track data.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSTrackData has no ColumnName, so it lives only on the object.
            MySchema.Add(opiPOSTrackData)

            ' POSCapability is a plain string with no capitalization rule.
            Dim opiPOSCapability As New StringValuePropertyInfo With {
                            .Name = "POSCapability",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Capability",
                            .Description = "This transient property displays the point of salel capability.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSCapability is registered before the entry mode.
            MySchema.Add(opiPOSCapability)

            ' POSEntryMode is text like the other POS values, not a code property.
            Dim opiPOSEntryMode As New StringValuePropertyInfo With {
                            .Name = "POSEntryMode",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Entry Mode",
                            .Description = "This transient property displays the point of salel entry mode.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSEntryMode has no default.
            MySchema.Add(opiPOSEntryMode)

            ' POSCardholderID has no padding or capitalization rule.
            Dim opiPOSCardholderID As New StringValuePropertyInfo With {
                            .Name = "POSCardholderID",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Cardholder ID",
                            .Description = "This transient property displays the point of salel cardholder id.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSCardholderID is registered before the terminal id.
            MySchema.Add(opiPOSCardholderID)

            ' POSTerminalID is the last of the five POS string properties.
            Dim opiPOSTerminalID As New StringValuePropertyInfo With {
                            .Name = "POSTerminalID",
                            .Type = GetType(System.String),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Terminal ID",
                            .Description = "This transient property displays the point of salel terminal id.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSTerminalID has no default.
            MySchema.Add(opiPOSTerminalID)

            ' POSIsKiosk is the only Boolean among the POS properties, and it has no default.
            Dim opiPOSIsKiosk As New BooleanValuePropertyInfo With {
                            .Name = "POSIsKiosk",
                            .Type = GetType(System.Boolean),
                            .PropertyType = PropertyTypeEnum.DataProperty,
                            .Caption = "POS Is Kiosk",
                            .Description = "This transient property displays the point of salel kiosk flag.",
                            .IsValueType = True,
                            .AccessModifier = AccessModifiers.Friend
                        }

            ' POSIsKiosk is the final property added before the schema is registered.
            MySchema.Add(opiPOSIsKiosk)

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(MySchema)

        End Sub

        ''' <summary>
        ''' Returns the bindable property descriptors of whatever concrete type the application maps
        ''' to IARVoucher, so binding sees that type's members and not just the interface's.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' methodInfo stays Nothing when the item type has no public shared method by that
            ' name.
            Dim methodInfo As MethodInfo

            ' This lookup goes through App rather than [Global].App as in InitializeClass. Because
            ' the function is Shared, it cannot read an instance's _ItemType and needs no
            ' collection instance.
            Dim t As Type = App.GetAPITypeForInterface(GetType(API.AccountingInfo.IARVoucher))
            ' BindingFlags.FlattenHierarchy lets a public Shared PropertyDescriptors declared on a
            ' base class of the item type be found. If more than one overload with that name
            ' exists, GetMethod throws an AmbiguousMatchException instead of picking one.
            methodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            ' The search covers only public static members, so an instance method or a non-public
            ' shared method named PropertyDescriptors is not found, and the TypeDescriptor branch
            ' is taken instead.
            If methodInfo Is Nothing Then
                ' When the item type declares no PropertyDescriptors of its own, the descriptors
                ' come from TypeDescriptor over the resolved type itself.
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The method is invoked as Shared (target Nothing) with no arguments. A found
                ' method that takes parameters raises a TargetParameterCountException. A return
                ' value that is not a PropertyDescriptorCollection fails the CType with an
                ' InvalidCastException.
                Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
