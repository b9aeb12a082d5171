' Holds a bindable, serializable collection of order detail EFT info items on top of a base
' business-object collection, and describes those items through a schema. InitializeClass sets the
' default name and namespace and resolves the concrete list and item types from their interfaces
' through [Global].App. InitializeSchema reads the list interface assigned there, so it depends on
' class set-up having run first; it maps each item property to a column of the
' ORDER_DETAIL_EFT_INFO view with its key position, length or range limits, code lookups and a
' parent link to order detail. Fill narrows the shared Filter to one order line before the base
' load runs. The typed access members cast between the item interface and IBusinessObject, and
' PropertyDescriptors reports the item type's properties rather than the list's own.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    '''<summary>
    '''A collection of Order Detail Eft Info objects
    '''</summary>
    <Serializable(), _
     Bindable(True), _
     Description("A collection of Order Detail Eft Info objects"), _
     ListBindable(True)> _
    Public Class OrderDetailEftInfoList
        Inherits BusinessObjectCollection
        Implements IOrderDetailEftInfoList

#Region " Constructors "

        '''<summary>
        '''The constructor for the collection
        '''</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''Use either the Organization ID or OrgUnitId parameters to load the object - set the other parameter to nothing
        '''</summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        '''<summary>
        '''The constructor for the collection
        '''</summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        '''<summary>
        '''The constructor for the collection
        '''</summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This constructor signature is the one .NET serialization uses to rebuild an object
            ' from SerializationInfo, and it passes both arguments straight to the base
            ' collection.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization, Initialization Schema and Property Descriptor "

        '''<summary>
        '''Initializes the Business Object Class
        '''</summary>
        Protected Overrides Sub InitializeClass()

            ' A Name that is already non-empty is kept; only an empty one is replaced with the
            ' class default.
            If Name.Length = 0 Then Name = "OrderDetailEftInfoList"
            'Initialize CALNENIX Name space
            CALNENIXNamespace = NamespaceEnum.OrderInfo

            'Setup the type references for the item and list interfaces
            _ListInterface = GetType(IOrderDetailEftInfoList)
            ' The list and item types are looked up from their interfaces rather than fixed here,
            ' so the concrete classes are whatever [Global].App maps each interface to;
            ' PropertyDescriptors relies on the same mapping for the item type.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderDetailEftInfo)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        '''<summary>
        '''Returns an item by index
        '''</summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetailEftInfo
            Get
                ' Indices outside 0 to Count - 1 yield Nothing rather than an exception; with 3
                ' items, index 2 returns the last item, while index 3 or -1 returns Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IOrderDetailEftInfo)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        '''<summary>
        '''Fills the collection from the database
        '''</summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)

            ' Resetting first drops criteria left from any earlier call, so the load is limited to
            ' exactly the two key columns added next. For example, Fill("123", 2D) filters on
            ' OrderNumber "123" and OrderLineNumber "2".
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' This parameterless Fill is the inherited overload, and it performs the load using
            ' the Filter just set up.
            Fill()

        End Sub

        '''<summary>
        '''adds a new object to the collection
        '''</summary>
        Public Overloads Function Add(ByVal Item As IOrderDetailEftInfo) As Integer

            MyBase.Add(CType(Item, IBusinessObject))
            ' The returned index is Count - 1 after the base Add, so it gives the new item's
            ' position only when the base call places the item at the end of the list.
            Return Count - 1

        End Function

        '''<summary>
        '''adds a new object to the collection
        '''</summary>
        Public Overloads Function AddNew() As IOrderDetailEftInfo

            ' The base result is cast directly to the item interface; an item that does not
            ' implement IOrderDetailEftInfo raises an InvalidCastException here.
            Return CType(MyBase.AddNew(), IOrderDetailEftInfo)

        End Function

        '''<summary>
        '''creates a new object in the collection
        '''</summary>
        Public Overloads Function CreateNew() As IOrderDetailEftInfo

            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            ' Unlike AddNew, this path goes through BaseCreateNew and then sets IsNewObjectFlag
            ' itself, so the returned item is marked new whatever state the base call left it in.
            oItem.IsNewObjectFlag = True
            Return CType(oItem, IOrderDetailEftInfo)

        End Function

        ''' <summary>
        ''' Removes the given item by handing it to the base Remove as an IBusinessObject, which
        ''' keeps callers working in terms of the item interface.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IOrderDetailEftInfo)

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

        '''<summary>
        '''Initializes the classes Schema
        '''</summary>
        Protected Overrides Sub InitializeSchema()

            Dim s As ISchema = New Schema()
            ' The schema is named after the list interface's full name, which InitializeClass must
            ' already have assigned. Because the object type is a view, every ColumnName below
            ' refers to a column of ORDER_DETAIL_EFT_INFO.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Order Detail Eft Info"
            s.TableName = "ORDER_DETAIL_EFT_INFO"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim orderNumberInfo As New StringValuePropertyInfo()
            With orderNumberInfo
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                ' OrderNumber and OrderLineNumber form a two-part key in positions 1 and 2. This
                ' is the same pair that Fill filters on and that the OrderDetail relationship
                ' matches on.
                .KeyPosition = 1
                ' Order numbers are capped at 10 characters and carry left-padding settings: the
                ' pad character '0' and the prefix "1". How those settings are applied is up to
                ' the code that reads this property info.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            s.Add(orderNumberInfo)

            Dim orderLineNumberInfo As New DecimalValuePropertyInfo()
            With orderLineNumberInfo
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are bounded to -999 through 999, which is at most three integer
                ' digits of either sign.
                .MinValue = -999D
                .MaxValue = 999D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            s.Add(orderLineNumberInfo)

            Dim routingNumberInfo As New StringValuePropertyInfo()
            With routingNumberInfo
                .Name = "RoutingNumber"
                .ColumnName = "ROUTING_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Routing Number"
                .Description = "This value property displays the routing number."
                .IsValueType = True
                .IsRequired = True
                ' The routing number must be exactly 9 characters, since MinLength and MaxLength
                ' are both 9. Like BankAccountNumber, it is marked read-only on update.
                .IsReadOnly.OnUpdate = True
                .MinLength = 9
                .MaxLength = 9
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            s.Add(routingNumberInfo)

            Dim bankNameInfo As New StringValuePropertyInfo()
            With bankNameInfo
                .Name = "BankName"
                .ColumnName = "BANK_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Bank"
                .Description = "This value property displays the bank's name."
                .IsValueType = True
                .IsRequired = True
                ' The bank name is required and limited to 23 characters, with no minimum length
                ' set.
                .MaxLength = 23
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            s.Add(bankNameInfo)

            Dim bankAccountNumberInfo As New StringValuePropertyInfo()
            With bankAccountNumberInfo
                .Name = "BankAccountNumber"
                .ColumnName = "BANK_ACCOUNT_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Bank Account Number"
                .Description = "This value property displays the bank account number."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Account numbers may be up to 30 characters and have no minimum length, unlike
                ' the fixed-length routing number.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            s.Add(bankAccountNumberInfo)

            Dim beginDateInfo As New DateValuePropertyInfo()
            With beginDateInfo
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(beginDateInfo)

            ' BeginDate is required, while EndDate, PrenoteDate and LastInstallmentDate set no
            ' IsRequired and so are optional.
            Dim endDateInfo As New DateValuePropertyInfo()
            With endDateInfo
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(endDateInfo)

            Dim prenoteRequiredFlagInfo As New BooleanValuePropertyInfo()
            With prenoteRequiredFlagInfo
                .Name = "PrenoteRequiredFlag"
                .ColumnName = "PRENOTE_REQUIRED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Prenote Required"
                .Description = "This value property allows for the setting of the Prenot Required flag."
                .IsValueType = True
                ' When no value is supplied, the prenote flag defaults to False. It uses the
                ' YES_NO type reference rather than the datetime, varchar or numeric references
                ' seen elsewhere.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            s.Add(prenoteRequiredFlagInfo)

            Dim prenoteDateInfo As New DateValuePropertyInfo()
            With prenoteDateInfo
                .Name = "PrenoteDate"
                .ColumnName = "PRENOTE_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Prenote Date"
                .Description = "This value property displays the prenote date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(prenoteDateInfo)

            Dim lastInstallmentDateInfo As New DateValuePropertyInfo()
            With lastInstallmentDateInfo
                .Name = "LastInstallmentDate"
                .ColumnName = "LAST_INSTALLMENT_DATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Last Installment Due"
                .Description = "This value property displays the date the last installment is due."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(lastInstallmentDateInfo)

            Dim baseLastInstallmentAmountInfo As New DecimalValuePropertyInfo()
            With baseLastInstallmentAmountInfo
                .Name = "BaseLastInstallmentAmount"
                .ColumnName = "BASE_LAST_INSTALLMENT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Base Last Installment"
                .Description = "This value property displays the base last installment amount."
                .IsValueType = True
                ' The bounds allow 13 integer digits and 2 decimal places in either sign, so
                ' 9999999999999.99 is the largest accepted amount.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            s.Add(baseLastInstallmentAmountInfo)

            Dim addedByInfo As New StringValuePropertyInfo()
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' AddedBy and ChangedBy share the USER_ID type reference, a 20-character limit and
                ' an upper-case rule. Of the audit fields, only AddedBy and AddedOn are required.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            s.Add(addedByInfo)

            Dim addedOnInfo As New DateValuePropertyInfo()
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(addedOnInfo)

            Dim changedByInfo As New StringValuePropertyInfo()
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            s.Add(changedByInfo)

            Dim changedOnInfo As New DateValuePropertyInfo()
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(changedOnInfo)

            Dim concurrencyIdInfo As New LongValuePropertyInfo()
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required but defaults to 0. It is bounded to twelve digits of
                ' either sign, from -999999999999 to 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(concurrencyIdInfo)

            Dim customerEftInfoIdInfo As New LongValuePropertyInfo()
            With customerEftInfoIdInfo
                .Name = "CustomerEftInfoId"
                .ColumnName = "CUS_EFT_INFO_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Customer Eft Info Id"
                .Description = "This value property displays the Customer Eft Info Id."
                .IsValueType = True
                ' CustomerEftInfoId cannot be negative, and it is optional because no IsRequired
                ' is set.
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(customerEftInfoIdInfo)

            Dim eftEndReasonCodeInfo As New CodePropertyInfo()
            With eftEndReasonCodeInfo
                .Name = "EftEndReasonCode"
                .ColumnName = "EFT_END_REASON_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "EFT End Reason"
                .Description = "This code property displays the EFT End Reason code."
                .AccessModifier = AccessModifiers.Public
                ' Code properties take AppCode values instead of plain columns. The Type and
                ' Subsystem parameters narrow the lookup, here to EFT_END_REASON codes in the ORD
                ' subsystem, each passed with False as the third argument.
                .Parameters.Add(New CodeParameter("Type", "EFT_END_REASON", False))
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            End With
            s.Add(eftEndReasonCodeInfo)

            Dim accountTypeCodeInfo As New CodePropertyInfo()
            With accountTypeCodeInfo
                .Name = "AccountTypeCode"
                .ColumnName = "ACCOUNT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Account Type"
                .Description = "This code property displays the Account Type code."
                .AccessModifier = AccessModifiers.Public
                ' AccountTypeCode follows the same pattern for ACCOUNT_TYPE codes in ORD; its two
                ' parameters are added in the opposite order from EftEndReasonCode.
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "ACCOUNT_TYPE", False))
            End With
            s.Add(accountTypeCodeInfo)

            ' OrderDetail sets no ColumnName and instead links to the IOrderDetails collection
            ' with relationship type Parent. MinOccurs 0 and MaxOccurs 1 allow at most one related
            ' record.
            Dim orderDetailInfo As New ListPropertyInfo()
            With orderDetailInfo
                .Name = "OrderDetail"
                .Type = GetType(IOrderDetail)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Order Detail"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Records are matched by both key columns, OrderNumber and OrderLineNumber, and
                ' each pair is flagged for parent-to-child value propagation. Changing the key
                ' layout above therefore also means changing these pairs.
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.ParentToChild))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.ParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(orderDetailInfo)

            ' Like OrderDetail, this property sets no ColumnName, unlike every other value
            ' property in the schema; by its description it holds a masked form of the bank
            ' account number.
            Dim bankAccountNumberEncryptedInfo As New StringValuePropertyInfo()
            With bankAccountNumberEncryptedInfo
                .Name = "BankAccountNumberEncrypted"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Bank Account Number"
                .Description = "This property displays masked bank account number."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(bankAccountNumberEncryptedInfo)

            ' The schema is registered only after all of its properties have been added to s.
            Schemas.Add(s)
        End Sub

        '''<summary>
        '''Returns a PropertyDescriptorCollection containing the property descriptors for IOrderDetailEftInfoList 
        '''</summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' This is a Shared method that shadows the base member, so it is called on the class
            ' and needs no instance. It describes the item type's properties, not the list's.
            Dim method As Reflection.MethodInfo
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(IOrderDetailEftInfo))
            ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared
            ' on a base class of the item type as well as on the type itself.
            method = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type exposes no such method, the standard TypeDescriptor view of that
            ' type is returned instead. Otherwise, the found method is invoked with no instance
            ' and no arguments, and its result is cast to PropertyDescriptorCollection.
            If method Is Nothing Then
                Return TypeDescriptor.GetProperties(oType)
            Else
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
