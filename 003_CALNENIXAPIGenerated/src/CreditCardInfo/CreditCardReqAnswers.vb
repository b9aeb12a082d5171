' Holds the collection of credit card request and answer records and maps every item property to a
' column of table CCP_REQ_ANS. InitializeClass gives the collection its name and namespace. It
' also stores the list and item interfaces and resolves their concrete classes through the App
' type mapping. InitializeSchema reads the list interface to name a single Schema, fills it with
' value, list and computed properties, and registers it in Schemas at the end. The typed members
' wrap the base collection calls and cast to ICreditCardReqAnswer. Fill(Long) rewrites the shared
' Filter before the base load runs. PropertyDescriptors resolves the item class through the same
' mapping and asks it for descriptors, falling back to TypeDescriptor.
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Enumerations

Namespace CreditCardInfo

    ''' <summary>
    ''' Bindable collection of credit card request and answer records, one item per row of
    ''' CCP_REQ_ANS. The schema built below fixes each field's column, limits and read-only rules.
    ''' It also defines the links to receipts, the customer and the request view list.
    ''' </summary>
    <Serializable, ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of CreditCardReqAnswer objects.")>
    Public Class CreditCardReqAnswers
        Inherits BusinessObjectCollection
        Implements ICreditCardReqAnswers

#Region " Interface Stuff "

#Region " Constructors "

        ''' <summary>
        ''' Creates an empty collection. Name and types are set by InitializeClass, not here.
        ''' </summary>
        Public Sub New()
            ' The body adds nothing beyond the base call, so the empty collection's name and item
            ' types come only from the base and from InitializeClass.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and org unit. Both values go straight to the
        ''' base class.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of another business object. A name given here is
        ''' kept, because InitializeClass only fills in a name when none is set.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the signature the runtime calls for ISerializable
        ''' types. Without it, a serialized collection could not be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This class declares no fields of its own, so the base call is the whole
            ' deserialization step; the name and type fields it depends on are not held here.
            MyBase.New(info, context)
        End Sub

#End Region ' Constructors

        ''' <summary>
        ''' Sets up the identity the schema and the typed members depend on. InitializeSchema builds
        ''' its Schema.Name from _ListInterface.FullName, so this setup has to be in place before
        ''' the schema is built. The name test uses Me.Name.Length, which assumes Name is a string
        ''' rather than Nothing at this point.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Name
            If Me.Name.Length = 0 Then
                ' Only applied when no name was supplied, so a name passed to the named
                ' constructor wins.
                Me.Name = "CreditCardReqAnswers"
            End If

            ' Namespace and supported interfaces
            CALNENIXNamespace = NamespaceEnum.CreditCardInfo
            ' The list interface is stored before the lookup on the next line because that lookup
            ' takes the field as its argument. Swapping the two lines would pass the field before
            ' it is set.
            _ListInterface = GetType(ICreditCardReqAnswers)
            ' The concrete list and item classes are looked up from their interfaces through App
            ' rather than named here. The mapping therefore decides which class is actually
            ' created.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item side repeats the list pattern: first the interface ICreditCardReqAnswer,
            ' then the concrete class the App mapping returns for it. PropertyDescriptors calls
            ' the same mapping again, so both places resolve the same class as long as the mapping
            ' does not change between calls.
            _ItemInterface = GetType(ICreditCardReqAnswer)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Typed indexer. An index outside 0 to Count - 1 returns Nothing instead of throwing. With
        ''' 3 items, both -1 and 3 give Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICreditCardReqAnswer Implements ICreditCardReqAnswers.Item

            ' Return the item requested per the index passed as a parameter
            Get

                ' Both bounds are checked before the base indexer is touched, so the base never
                ' sees an out-of-range index from this property. With Items.Count equal to 0,
                ' every index fails the test and the result is Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' CType raises InvalidCastException if the stored object does not implement
                    ' ICreditCardReqAnswer; the range check above does not guard against that
                    ' case.
                    Return CType(MyBase.Item(nIndex), ICreditCardReqAnswer)
                End If

                ' Reached only when the index is out of range, so callers must test the result for
                ' Nothing rather than expect an exception.
                Return Nothing

            End Get

        End Property

        ''' <summary>
        ''' Loads the record(s) whose CreditCardReqAnswerId equals the given value.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CreditCardReqAnswerId As Long) Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers.Fill

            ' Clears earlier criteria so that only the ID condition applies. Without the reset,
            ' conditions left from a previous fill would still narrow the result.
            Filter.Reset()
            ' The filter takes the value as text, so 42 is passed as "42". CreditCardReqAnswerId
            ' is the only key column in the schema.
            Filter.Add("CreditCardReqAnswerId", CStr(CreditCardReqAnswerId))

            ' Runs the base load with whatever the shared Filter now holds, which after the two
            ' lines above is the single ID condition. This overload adds no organization or other
            ' condition, so a value of 0 or an unknown ID simply loads whatever rows match that
            ' text.
            Fill()

        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the add, which is the new item's index when the base appends at
        ''' the end. Adding to a list of 2 items returns 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As ICreditCardReqAnswer) As Integer Implements ICreditCardReqAnswers.Add

            ' Add is declared Shadows, not Overrides. A caller holding this object through a
            ' base-class reference therefore reaches the base Add directly and does not get the
            ' index computed below.
            MyBase.Add(Item)
            ' Count is read after the add. Adding the first item to an empty list gives Count 1
            ' and a return value of 0.
            Return (Count - 1)

        End Function

        ''' <summary>
        ''' Adds a new item through the base class and returns it typed as ICreditCardReqAnswer.
        ''' </summary>
        Public Shadows Function AddNew() As ICreditCardReqAnswer Implements ICreditCardReqAnswers.AddNew

            ' DirectCast throws InvalidCastException if the object from the base does not
            ' implement ICreditCardReqAnswer. A Nothing result passes through as Nothing.
            Return DirectCast(MyBase.AddNew(), ICreditCardReqAnswer)

        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it with IsNewObjectFlag before returning
        ''' it.
        ''' </summary>
        Public Overloads Function CreateNew() As ICreditCardReqAnswer Implements ICreditCardReqAnswers.CreateNew

            ' CreateNew calls BaseCreateNew and no Add, so whether the object also ends up in this
            ' list is left to the base. AddNew is the member that goes through the base AddNew.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set through the IBusinessObject view before the cast, so the object is
            ' already marked when any caller receives it. If BaseCreateNew returned Nothing, this
            ' line would raise NullReferenceException before the cast.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, ICreditCardReqAnswer)

        End Function

        ''' <summary>
        ''' The typed parameter keeps callers from passing an unrelated object through this member.
        ''' The removal itself, including the case of an item that is not in the list, is handled by
        ''' the base Remove.
        ''' </summary>
        Public Sub Remove(ByVal Item As ICreditCardReqAnswer) Implements ICreditCardReqAnswers.Remove

            MyBase.Remove(Item)

        End Sub

#End Region ' Interface Stuff

        ''' <summary>
        ''' Builds the field map for table CCP_REQ_ANS: value properties, then list properties, then
        ''' computed ones. The schema is registered in Schemas only at the very end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is built in a local variable and only becomes visible through Schemas.Add
            ' at the very end. An exception partway through the method therefore leaves no
            ' half-built schema registered.
            Dim Schema As ISchema
            ' pi is reused for every value property. Each block assigns a new PropertyInfo
            ' subclass, configures it through a With cast and passes it to Schema.Add before the
            ' next block overwrites the variable.
            Dim pi As PropertyInfo
            Schema = New CALNENIX.API.Core.Schema
            ' The schema is keyed by the full name of the list interface, which is why
            ' _ListInterface has to be set first.
            Schema.Name = _ListInterface.FullName

            ' Default item caption for the collection
            Schema.ItemCaption = "CreditCard Req Answer"
            ' Every ColumnName set below names a column of this table. CityStateZip in the
            ' computed section is the one property without one.
            Schema.TableName = "CCP_REQ_ANS"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " Value Properties "

            ' CreditCardReqAnswerId
            pi = New LongValuePropertyInfo
            ' The With block casts pi back to the class created on the line above so the
            ' type-specific settings can be assigned. The cast cannot fail because the object was
            ' just created as that type. The same pattern repeats in every block.
            With CType(pi, LongValuePropertyInfo)
                .Name = "CreditCardReqAnswerId"
                .ColumnName = "CCP_REQ_ANS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Credit Card Req Answer ID"
                .Description = "This value property displays the credit card request Answer ID."
                .IsValueType = True
                ' The ID is numbered automatically and generated before the insert, so callers do
                ' not supply it.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' Read-only on update: the key can be set when the record is created but not
                ' changed afterwards.
                .IsReadOnly.OnUpdate = True
                ' The only property with a key position, making this the single-column key.
                .KeyPosition = 1
                ' The key accepts 0 to 999999999999. A Long holds up to 9223372036854775807, so
                ' the upper bound is a validation limit, not a storage limit.
                .MinValue = 0
                ' Twelve nines, the same 12-digit ceiling used for the other numeric ID fields.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                ' Other fields marked for advanced search are PostalCode, Batch, VoucherNumber,
                ' ReqTimestamp, AuthReference, SettlementNumber and ApprovedFlag. ReceiptNumber is
                ' required but is not searchable this way.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' OrganizationId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Organization and org unit IDs are required, upper-cased and limited to 8
                ' characters.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                ' Shares TypeRef ORG with OrganizationUnitId. Neither organization field is
                ' read-only on update, unlike the key. A 9-character value such as ABCDEFGHI is
                ' one character over the limit.
                .TypeRef = "ORG"
            End With
            Schema.Add(pi)

            ' OrganizationUnitId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Declared like OrganizationId except for name, column, caption and description,
                ' so the two organization fields follow the same required, length and case rules.
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(pi)

            ' Requester
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "Requester"
                .ColumnName = "REQUESTER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Requester"
                .Description = "Thie value property displays the requester."
                .IsValueType = True
                .IsRequired = True
                ' Requester, AddedBy and ChangedBy share TypeRef USER_ID, a 20-character limit and
                ' upper-casing. Of the three, only Requester and AddedBy are required.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            ' MasterCustomerId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Payor ID"
                .Description = "This value property displays the payor ID."
                ' Not marked required, although the Customer list property matches on this field
                ' together with SubCustomerId.
                .IsValueType = True
                ' The maximum length comes from the runtime CustomerIDLength parameter, not a
                ' fixed number. Changing that parameter changes the validation limit.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.UpperCase
                ' IDs are padded on the left with "0". With a length of 8, "123" reads "00000123"
                ' when padded to full length.
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pi)

            ' SubCustomerId
            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                ' An Integer property, unlike the Long ID fields. Its range allows at most three
                ' digits, so 1000 fails validation while 999 passes.
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                ' Sub ID is limited to 0 through 999.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pi)

            ' Address1
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "Address1"
                .ColumnName = "ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Address"
                .Description = "This value property displays the street address."
                .IsValueType = True
                ' Address1 and CCName both allow 80 characters. Address1 sets no capitalization
                ' rule, while City further down uses ProperNoun.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            Schema.Add(pi)

            ' PostalCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code."
                .IsValueType = True
                ' Besides search availability, the 15-character limit is the only rule on this
                ' field. No format pattern or capitalization is set for it, unlike EmailAddress
                ' with its ValidationExpression.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "POSTAL_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' Batch
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "Batch"
                .ColumnName = "BATCH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Batch"
                .Description = "This value property displays the batch number."
                .IsValueType = True
                ' Batch is upper-cased, limited to 10 characters and searchable, but it is not
                ' required, so a record may be saved without one.
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BATCH_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' ReceiptNumber
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "ReceiptNumber"
                .ColumnName = "RECEIPT_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Receipt Number"
                .Description = "This value property displays the receipt number."
                .IsValueType = True
                ' Receipt number is required. The ARReceipts and CcpReqAnsViewList relationships
                ' both join on it.
                .IsRequired = True
                ' The range starts at 0, so a receipt number of 0 passes the range check. The
                ' upper bound matches the other numeric ID fields.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)

            ' VoucherNumber
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "VoucherNumber"
                .ColumnName = "VOUCHER_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Voucher Number"
                .Description = "This value property displays the voucher number."
                .IsValueType = True
                ' Same range as ReceiptNumber, but optional. It is search-enabled through the flag
                ' below, which ReceiptNumber is not.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' CCAcctNumber
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCAcctNumber"
                .ColumnName = "CC_ACCT_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Credit Card Number"
                .Description = "This value property displays the credit card account number."
                .IsValueType = True
                ' No MaxLength is set here. NewCCAcctNumber sets 50, and PartialCCAccountNumber,
                ' like this field, sets none. All three share TypeRef CREDIT_CARD_NUMBER.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            Schema.Add(pi)

            ' CCExpirationDate
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "CCExpirationDate"
                .ColumnName = "CC_EXP_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Expiration"
                .Description = "This value property displays the credit card expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                ' Stored as a Date. The TypeRef is the lower-case datetime used by every date
                ' property in this schema.
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' CurrencyCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Currency"
                .Description = "This value property displays the currency code."
                .IsValueType = True
                .IsRequired = True
                ' Required and limited to 6 characters. It sets no capitalization rule, unlike
                ' most of the code-like fields here, such as CardType or ReqTypeCode.
                .MaxLength = 6
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(pi)

            ' ActualAmount
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "ActualAmount"
                .ColumnName = "ACTUAL_AMOUNT"
                ' Decimal keeps cents exact, so 12.34 is held as 12.34 without the binary rounding
                ' a Double would show.
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Actual Amount"
                .Description = "This value property displays the actual amount."
                .IsValueType = True
                .IsRequired = True
                ' Read-only on update: the amount charged is fixed once the record is inserted.
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                ' At most 13 digits before the decimal point and 2 after. Negative amounts are
                ' rejected by MinValue 0.
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(pi)

            ' BaseAmount
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "BaseAmount"
                .ColumnName = "BASE_AMOUNT"
                ' BaseAmount and ActualAmount are separate columns with the same rules. Nothing in
                ' this schema ties one value to the other.
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Base Amount"
                .Description = "This value property displays the base amount."
                .IsValueType = True
                .IsRequired = True
                ' Base amount follows the same rules as ActualAmount: required, non-negative, and
                ' fixed after insert.
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(pi)

            ' MerchantId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "MerchantId"
                .ColumnName = "MERCHANT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Merchant ID"
                .Description = "This value property displays the merchant ID."
                .IsValueType = True
                .IsRequired = True
                ' Required, limited to 30 characters, with no capitalization rule and the generic
                ' varchar TypeRef.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' Application
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                ' The application code is fixed after insert.
                .IsReadOnly.OnUpdate = True
                ' Limited to 12 characters and upper-cased. TypeRef APPLICATION_CODE is used by no
                ' other property in this schema.
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE"
            End With
            Schema.Add(pi)

            ' Comments
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                ' Limited to 21 characters, far below LogMessage and RejectReason at 2000. A
                ' 22-character comment exceeds the limit.
                .MaxLength = 21
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' ReqTimestamp
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ReqTimestamp"
                .ColumnName = "REQ_TIMESTAMP"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Requirement Timestamp"
                .Description = "This value property displays the request for a timestamp."
                .IsValueType = True
                ' The request timestamp is required when the row is written. The answer timestamp
                ' is not.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' Among the date properties, only this one is required. It is also one of the few
                ' searchable fields.
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' AnswerTimestamp
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "AnswerTimestamp"
                .ColumnName = "ANS_TIMESTAMP"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Answer Timestamp"
                .Description = "This value property displays the answer to the request of a timestamp."
                .IsValueType = True
                ' Read-only on insert. The answer timestamp cannot be supplied when the request
                ' row is created, only in a later update. The other answer fields marked OnInsert
                ' follow the same rule, such as RejectReason, AuthReference, the response codes
                ' and messages, AVS and CVV results.
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' ReqStatusDate
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ReqStatusDate"
                .ColumnName = "REQ_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Status Date"
                .Description = "This value property displays the request status date."
                .IsValueType = True
                ' Neither required nor read-only, so it can be given on insert and changed on any
                ' update. ReqStatusCode is likewise not read-only.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' LogMessage
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "LogMessage"
                .ColumnName = "LOG_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Log Message"
                .Description = "This value property displays the log message."
                .IsValueType = True
                ' Allows 2000 characters with TypeRef COMMENTS_LONG, the same as RejectReason.
                ' Unlike RejectReason, it may be given on insert.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(pi)

            ' RejectReason
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "RejectReason"
                .ColumnName = "REJECT_REASON"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Reject Reason"
                .Description = "This value property displays the reject reason."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(pi)

            ' CCAuthorization
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCAuthorization"
                .ColumnName = "CC_AUTHORIZATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Authorization"
                .Description = "This value property displays the credit card authorization."
                .IsValueType = True
                ' Not read-only on insert, unlike AuthReference below, so an authorization value
                ' may be supplied with the request row. It is limited to 20 characters.
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' AuthReference
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AuthReference"
                .ColumnName = "AUTH_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Auth Number"
                .Description = "This value property displays the authorization reference."
                .IsValueType = True
                ' Has no MaxLength and is search-enabled. OriginalAuthReference further down also
                ' has no MaxLength, but it may be set on insert and is not searchable.
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' SettlementNumber
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "SettlementNumber"
                .ColumnName = "SETTLEMENT_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Settlement Number"
                .Description = "This value property displays the settlement number."
                .IsValueType = True
                ' Unlike the other numeric IDs, the settlement number may be negative, down to
                ' -999999999999.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' IcvFileMovedFlag
            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                .Name = "IcvFileMovedFlag"
                .ColumnName = "ICV_FILE_MOVED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "ICV File Moved"
                .Description = "This value property allows for the setting of the ICV File Moved flag."
                .IsValueType = True
                ' Like the other answer fields, this flag can only be set by an update, not on
                ' insert.
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' PccTransactionId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PccTransactionId"
                .ColumnName = "PCC_TXN_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "PCC Txn Number"
                .Description = "This value property displays the PCC transaction ID."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                ' Limited to 10 characters and settable only by an update.
                .MaxLength = 10
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' ItemNumber
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "ItemNumber"
                .ColumnName = "ITEM_NUMBER"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Item Number"
                .Description = "This value property displays the item number."
                .IsValueType = True
                ' A Long with the usual 0 to 999999999999 range. Like the answer fields, it can
                ' only be written after the row exists.
                .IsReadOnly.OnInsert = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)

            ' ConfirmationNumber
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ConfirmationNumber"
                .ColumnName = "CONFIRMATION_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Confirmation Number"
                .Description = "This value property displays the confirmation number."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                ' Held as a 10-character string rather than a number, so a value like 0001234567
                ' keeps its leading zeros, which a Long property would drop.
                .MaxLength = 10
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' AddedBy
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' Required, while ChangedBy is not. A new row must name who added it, but
                ' ChangedBy may be left empty.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            ' AddedOn
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                ' Neither AddedOn nor ChangedOn is required or read-only in this schema.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' ChangedBy
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                ' Same 20-character, upper-cased USER_ID rules as AddedBy, but optional.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            ' ChangedOn
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' ConcurrencyId
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Concurrency ID"
                .Description = "This value properrty displays the concurrency ID."
                .IsValueType = True
                ' Range 0 to 999999999999 with its own TypeRef, CONCURRENCY_ID. It carries no
                ' read-only flag, so the schema does not block a caller from setting it on insert
                ' or update.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pi)

            ' DeferredCCAuthExpDate
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "DeferredCCAuthExpDate"
                .ColumnName = "DEFERRED_CC_AUTH_EXP_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Deferred Auth Exp Date"
                .Description = "This value property displays the deferred credit card authorization expiration date."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' ApprovedFlag
            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                .Name = "ApprovedFlag"
                .ColumnName = "APPROVED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Approved"
                .Description = "This valuie property allows for the setting of the Approved flag."
                .IsValueType = True
                ' A new record starts as not approved unless a value is set.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
                ' The only boolean offered for advanced search, and the only property in this
                ' schema with a DefaultValue. IcvFileMovedFlag, PrepaidCardFlag and POSFlag have
                ' neither.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            ' OriginalAuthReference
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OriginalAuthReference"
                .ColumnName = "ORIGINAL_AUTH_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Original Auth"
                .Description = "This value property displays the original authorization reference."
                .IsValueType = True
                ' Has no MaxLength, no read-only flag and no search flag, so it can be set freely
                ' on insert and update.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' ReqTypeCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ReqTypeCode"
                .ColumnName = "REQ_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Request Type"
                .Description = "This value property displays the request type code."
                .IsValueType = True
                .IsRequired = True
                ' The request type is required and fixed after insert. The request status stays
                ' editable, so it can move on as answers arrive.
                .IsReadOnly.OnUpdate = True
                ' No MaxLength is set. Both request code fields rely on TypeRef CODE_CODE alone,
                ' while other CODE_CODE fields such as CardType set 24.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' ReqStatusCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ReqStatusCode"
                .ColumnName = "REQ_STATUS_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Request Status"
                .Description = "This vallue property displays the request status code."
                .IsValueType = True
                ' Status is required and upper-cased, but it is not read-only, so updates may
                ' change it.
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' CCName
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCName"
                .ColumnName = "CC_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Name"
                .Description = "This value property displays the credit card name."
                .IsValueType = True
                ' Limited to 80 characters with no capitalization rule, while LastName uses
                ' ProperNoun and FirstName has no rule.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pi)

            ' City
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "City"
                .Description = "This value property displays the credit card owner's city."
                .IsValueType = True
                ' City uses proper-noun capitalization, while State and CountryCode are
                ' upper-cased.
                .Capitalization = CapitalizationRuleEnum.ProperNoun
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(pi)

            ' State
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "State"
                .Description = "This value property displays the credit card owner's state."
                .IsValueType = True
                ' Upper-cased with no MaxLength. CountryCode below is declared the same way with
                ' its own TypeRef.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "STATE_CODE"
            End With
            Schema.Add(pi)

            ' CountryCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Country"
                .Description = "This value property displays the credit card owner's country code."
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNTRY_CODE"
            End With
            Schema.Add(pi)

            ' CountryDescription
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CountryDescription"
                .ColumnName = "COUNTRY_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Country Description"
                .Description = "This value property displays the country's description."
                .IsValueType = True
                ' Limited to 40 characters and not upper-cased, unlike CountryCode, which it sits
                ' beside.
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' FirstName
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "FirstName"
                .ColumnName = "FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "First Name"
                .Description = "This value property displays the name of the credit card owner."
                .IsValueType = True
                ' Limited to 40 characters with no capitalization rule. LastName below allows 60
                ' and uses ProperNoun, so the two name fields are not treated alike.
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' LastName
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "LastName"
                .ColumnName = "LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Last Name"
                .Description = "This value property displays the last name of the credit card owner."
                .IsValueType = True
                .MaxLength = 60
                .Capitalization = CapitalizationRuleEnum.ProperNoun
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LAST_NAME"
            End With
            Schema.Add(pi)

            ' HomePhone
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "HomePhone"
                .ColumnName = "HOME_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Home Phone"
                .Description = "This value property displays the credit card owner's home phone number."
                .IsValueType = True
                ' No MaxLength and no format pattern are set for the phone number.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PHONE_NUMBER"
            End With
            Schema.Add(pi)

            ' EmailAddress
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "EmailAddress"
                .ColumnName = "EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Email Address"
                .Description = "This value property displays the credit card owner's email address."
                .IsValueType = True
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "EMAIL_ADDRESS"
            End With
            Schema.Add(pi)

            ' CustomerIpAddress
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CustomerIpAddress"
                .ColumnName = "CUSTOMER_IP_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Customer Ip Address"
                .Description = "This value property displays the customer's IP address."
                .IsValueType = True
                ' Limited to 30 characters with no format pattern.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PHONE_NUMBER"
            End With
            Schema.Add(pi)

            ' PartialCCAccountNumber
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PartialCCAccountNumber"
                .ColumnName = "PARTIAL_CC_ACCT_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Partial CC Account Number"
                .Description = "This value property displays the partial credit card account number."
                .IsValueType = True
                ' Shares TypeRef CREDIT_CARD_NUMBER with CCAcctNumber and NewCCAcctNumber. Like
                ' CCAcctNumber, it sets no MaxLength.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            Schema.Add(pi)

            ' PaymentHandler
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PaymentHandler"
                .ColumnName = "PAYMENT_HANDLER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Payment Handler"
                .Description = "This value property displays the payment handler name."
                .IsValueType = True
                ' Free text up to 30 characters with the generic varchar TypeRef and no
                ' capitalization rule.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CCStartDate
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "CCStartDate"
                .ColumnName = "CC_START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Begin Date"
                .Description = "This value property displays the credit card's begin date."
                .IsValueType = True
                ' An optional date with no read-only flag, so it may be set on insert or update.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' CCIssuerNumber
            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "CCIssuerNumber"
                .ColumnName = "CC_ISSUER_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Issuer Number"
                .Description = "This value property displays the credit card's issuer number."
                .IsValueType = True
                .MinValue = 0
                ' Range 0 to 99, so two digits at most: 99 passes and 100 fails. The TypeRef is
                ' the lower-case numeric rather than NUMERIC_ID.
                .MaxValue = 99
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(pi)

            ' AVSResult
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AVSResult"
                .ColumnName = "AVS_RESULT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "AVS Result"
                .Description = "This value property displays the AVS result."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                ' AVSResult, CvvResult and ZipResult are all limited to 5 characters. Only the
                ' first two are read-only on insert, so ZipResult may be supplied with the
                ' request.
                .MaxLength = 5
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CvvResult
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CvvResult"
                .ColumnName = "CVV_RESULT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Cvv Result"
                .Description = "This value property displays the CVV result."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MaxLength = 5
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' ErrorCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ErrorCode"
                .ColumnName = "ERROR_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Error Code"
                .Description = "This value property displays the error code."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                ' Limited to 10 characters and writable only by an update, like the processor
                ' response fields.
                .MaxLength = 10
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' RequestToken
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "RequestToken"
                .ColumnName = "REQUEST_TOKEN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Request Token"
                .Description = "Thie value property displays the request token."
                .IsValueType = True
                ' The request token can only be set by an update. OriginalRequestToken has no such
                ' limit and can be given on insert.
                .IsReadOnly.OnInsert = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' OriginalRequestToken
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OriginalRequestToken"
                .ColumnName = "ORIGINAL_REQUEST_TOKEN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Original Request Token"
                .Description = "This value property displays the original request token."
                .IsValueType = True
                ' No MaxLength is set, while NewRequestToken below is limited to 255. Both share
                ' TypeRef LONG_DESCRIPTION with RequestToken.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' OriginalReqType
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OriginalReqType"
                .ColumnName = "ORIGINAL_REQ_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Original Request Type"
                .Description = "This value property displays the original request type."
                .IsValueType = True
                ' Upper-cased CODE_CODE with no MaxLength and no read-only flag, unlike
                ' ReqTypeCode, which cannot change after insert.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' ProcessorResponseCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ProcessorResponseCode"
                .ColumnName = "PROCESSOR_RESPONSE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Processor Response Code"
                .Description = "Thie value property displays the request processor response code."
                .IsValueType = True
                ' Processor response code and message come with the answer, so they can only be
                ' set by an update.
                .IsReadOnly.OnInsert = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' ProcessorResponseMessage
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ProcessorResponseMessage"
                .ColumnName = "PROCESSOR_RESPONSE_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Processor Response Message"
                .Description = "Thie value property displays the request processor response message."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' ResponseCode
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ResponseCode"
                .ColumnName = "RESPONSE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Response Code"
                .Description = "Thie value property displays the request response code."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                ' ResponseCode and ResponseMessage follow the processor pair above: 24 and 255
                ' characters, the code upper-cased, and both writable only by an update.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' ResponseMessage
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ResponseMessage"
                .ColumnName = "RESPONSE_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Response Message"
                .Description = "Thie value property displays the request response message."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' ZipResult
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ZipResult"
                .ColumnName = "ZIP_RESULT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Zip Result"
                .Description = "This value property displays the ZIP result."
                .IsValueType = True
                .MaxLength = 5
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' OriginalReceiptNumber
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "OriginalReceiptNumber"
                .ColumnName = "ORIGINAL_RECEIPT_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Original Receipt Number"
                .Description = "This value property displays the original receipt number."
                .IsValueType = True
                ' This column is marked with the lowest database fill priority.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.VeryLow
                .AccessModifier = AccessModifiers.Public
                ' Sets no MinValue or MaxValue, unlike ReceiptNumber, so the only bounds are those
                ' of Long itself.
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)

            ' SessionID
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "SessionID"
                .ColumnName = "SESSION_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Session ID"
                .Description = "This transient property contains the Session ID from the receipt object"
                .IsValueType = True
                ' Limited to 50 characters, with the generic varchar TypeRef.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CustomerCreditCardProfileId
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "CustomerCreditCardProfileId"
                .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Customer Credit Card Profile Id"
                .Description = "This value property displays the customer credit card profile id."
                .IsValueType = True
                ' A Long with no range limits set. No list property in this schema uses it in a
                ' relationship.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pi)

            ' CCBillingDescription
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCBillingDescription"
                .ColumnName = "CREDIT_CARD_BILLING_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Billing Description"
                .Description = "This value property displays the credit card billing description"
                .IsValueType = True
                ' The four billing description fields allow 25, 13, 13 and 35 characters for the
                ' general, phone, URL and city variants.
                .MaxLength = 25
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CCPhoneBillingDescription
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCPhoneBillingDescription"
                .ColumnName = "CREDIT_CARD_PHONE_BILLING_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Phone"
                .Description = "This value property displays phone for credit card billing description"
                .IsValueType = True
                .MaxLength = 13
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CCURLBillingDescription
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCURLBillingDescription"
                .ColumnName = "CREDIT_CARD_URL_BILLING_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "URL"
                .Description = "This value property displays url for credit card billing description"
                .IsValueType = True
                .MaxLength = 13
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' CCCityBillingDescription
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CCCityBillingDescription"
                .ColumnName = "CREDIT_CARD_CITY_BILLING_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "City"
                .Description = "This value property displays the city for credit card billing description"
                .IsValueType = True
                .MaxLength = 35
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(pi)

            ' OriginalAcutalAmount
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "OriginalAcutalAmount"
                .ColumnName = "ORIGINAL_ACTUAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Original Acutal Amount"
                .Description = "This value property displays the original actual amount."
                .IsValueType = True
                ' Same range as ActualAmount, 0 to 9999999999999.99, but neither required nor
                ' read-only after insert.
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(pi)

            ' CardType
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CardType"
                .ColumnName = "CARD_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Card Type"
                .Description = "This value property displays the card type."
                .IsValueType = True
                ' CardType and NewCardType share the 24-character limit, upper-casing and TypeRef
                ' CODE_CODE.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' NewCCAcctNumber
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "NewCCAcctNumber"
                .ColumnName = "NEW_CC_ACCT_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "New Credit Card Number"
                .Description = "This value property displays the new credit card account number."
                .IsValueType = True
                ' Allows 50 characters. It is the only card number field in this schema with a
                ' MaxLength.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            Schema.Add(pi)

            ' NewCCExpirationDate
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "NewCCExpirationDate"
                .ColumnName = "NEW_CC_EXP_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "New Expiration"
                .Description = "This value property displays the new credit card expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(pi)

            ' NewRequestToken
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "NewRequestToken"
                .ColumnName = "NEW_REQUEST_TOKEN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "New Request Token"
                .Description = "Thie value property displays the new request token."
                .IsValueType = True
                ' Limited to 255 characters with no read-only flag, unlike RequestToken.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pi)

            ' NewCardType
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "NewCardType"
                .ColumnName = "NEW_CARD_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "New Card Type"
                .Description = "This value property displays the new card type."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' PrepaidCardFlag
            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                .Name = "PrepaidCardFlag"
                .ColumnName = "PREPAID_CARD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Prepaid Card"
                .Description = "This value property displays the prepaid card flag."
                .IsValueType = True
                ' No default value, unlike ApprovedFlag, and no read-only flag.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' AffluenceIndicator
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AffluenceIndicator"
                .ColumnName = "AFFLUENCE_INDICATOR_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Affluence Indicator"
                .Description = "Thie value property displays the affluence indicator code."
                .IsValueType = True
                ' AffluenceIndicator, CardholderType and SourceCountry are all 24-character,
                ' upper-cased CODE_CODE strings with no read-only flag.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' CardholderType
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "CardholderType"
                .ColumnName = "CARDHOLDER_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Cardholder Type"
                .Description = "Thie value property displays the cardholder type."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' SourceCountry
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "SourceCountry"
                .ColumnName = "SOURCE_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Source Country"
                .Description = "Thie value property displays the source country."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pi)

            ' PaypalToken
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PaypalToken"
                .ColumnName = "PAYPAL_TOKEN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "PaypalToken"
                .Description = ""
                .IsValueType = True
                ' The three Paypal fields share a 30-character limit, TypeRef RECEIPT_REFERENCE
                ' and an empty description.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "RECEIPT_REFERENCE"
            End With
            Schema.Add(pi)

            ' PaypalPayorId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PaypalPayorId"
                .ColumnName = "PAYPAL_PAYOR_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Paypal Payor ID"
                .Description = ""
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "RECEIPT_REFERENCE"
            End With
            Schema.Add(pi)

            ' PaypalTransactionId
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PaypalTransactionId"
                .ColumnName = "PAYPAL_TRANSACTION_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Paypal Transaction ID"
                .Description = ""
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "RECEIPT_REFERENCE"
            End With
            Schema.Add(pi)

            ' POSFlag
            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                .Name = "POSFlag"
                .ColumnName = "POS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Point of Sale"
                .Description = "This value property displays the point of sale flag."
                .IsValueType = True
                ' The point-of-sale flag is fixed once the record is inserted.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pi)

            ' POSTerminalID
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "POSTerminalID"
                .ColumnName = "POS_TERMINAL_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "Point of Sale Terminal ID"
                .Description = "This value property displays the point of sale terminal id."
                .IsValueType = True
                ' The terminal ID is fixed after insert, like POSFlag.
                .IsReadOnly.OnUpdate = True
                ' Limited to 24 characters with TypeRef SHORT_DESCRIPTION. It has no
                ' capitalization rule, unlike the code fields.
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SHORT_DESCRIPTION"
            End With
            Schema.Add(pi)


#End Region 'Properties

#Region " List Properties "

            ' Reused for each list property below.
            Dim li As ListPropertyInfo

            ' ARReceipts
            li = New ListPropertyInfo
            With CType(li, ListPropertyInfo)
                .Name = "ARReceipts"
                ' Here the property type and the target collection interface are both IARReceipts.
                ' For Customer below they differ: the property is a single ICustomer and the
                ' target is the ICustomers collection.
                .Type = GetType(CALNENIX.API.AccountingInfo.IARReceipts)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ARReceipts"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARReceipts)
                ' MinOccurs 0 allows a record with no receipts. ARReceipts and CcpReqAnsViewList
                ' leave MaxOccurs at 0, while Customer sets it to 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Receipts are matched on ReceiptNumber, and the value flows from this record to
                ' the receipts.
                .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.ParentToChild))
                ' Aggregation links the receipts to this record without making them part of it.
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            ' List properties go into the same Schema as the value properties, so they are all
            ' registered together when the schema is added at the end.
            Schema.Add(li)

            ' Customer
            li = New ListPropertyInfo
            With CType(li, ListPropertyInfo)
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Customer"
                .Description = ""
                .IsValueType = False
                ' Matching on two columns means a customer row must agree on both MasterCustomerId
                ' and SubCustomerId to be linked.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                ' At most one customer is linked to a record.
                .Relationship.MaxOccurs = 1
                ' The customer is matched on both MasterCustomerId and SubCustomerId. Dropping the
                ' second pair would match every sub ID under the same master ID.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(li)

            ' CcpReqAnsViewList
            li = New ListPropertyInfo
            With CType(li, ListPropertyInfo)
                .Name = "CcpReqAnsViewList"
                .Type = GetType(CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerViewList)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Ccp Req Ans View"
                .Description = ""
                .IsValueType = False
                ' Like ARReceipts, the view list uses the same interface for the property type and
                ' the target collection.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The view list joins on ReceiptNumber, not on CreditCardReqAnswerId. It therefore
                ' gathers every request row that shares this record's receipt.
                .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(li)

#End Region ' List Properties

#Region "Computed Properties"

            ' CityStateZip has no ColumnName, unlike every value property above, so it is not
            ' mapped to a table column.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Declares only name, type, caption and access, with no length, range or read-only
                ' rule. Nothing in this class computes its value.
                .Name = "CityStateZip"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataElement
                .Caption = "City,State,Zip"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(pi)

#End Region 'Computed Properties

            ' Added only after all value, list and computed properties are in place.
            Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Shared, so binding code can ask for item property descriptors without a collection
        ''' instance. It resolves the item class through the same App mapping that InitializeClass
        ''' uses, then defers to a PropertyDescriptors method on that class if one exists.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim t As Type
            Dim m As System.Reflection.MethodInfo

            ' t is used on the next line without a check, so the App mapping must return a type
            ' for ICreditCardReqAnswer or the GetMethod call fails with NullReferenceException.
            t = App.GetAPITypeForInterface(GetType(ICreditCardReqAnswer))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' be found. Looking up by name only throws AmbiguousMatchException if more than one
            ' such overload exists.
            m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' If the found method returns something other than a PropertyDescriptorCollection, the
            ' CType in the Else branch throws InvalidCastException. A Nothing return passes
            ' through as Nothing.
            If m Is Nothing Then
                ' Without such a method, the standard TypeDescriptor properties of the item type
                ' are used.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoked as a static method with no arguments. A found method that takes
                ' parameters would make Invoke throw.
                Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
