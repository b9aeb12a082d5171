' Holds AR batch receipt view items in a data-bindable, serializable collection built on
' BusinessObjectCollection, exposing them through the IARBatchReceiptView interface.
' InitializeClass first sets the list name and namespace and resolves the concrete list and item
' types from their interfaces. InitializeSchema then uses the stored list interface to build a
' schema that maps each item property to a column of a database view. Fill narrows the list to one
' receipt by loading the four key values into the filter and calling the inherited parameterless
' Fill. The typed Item, AddNew, CreateNew and Remove members wrap base members and cast between
' IBusinessObject and IARBatchReceiptView. The shared PropertyDescriptors function gives binding
' code the item's property descriptors without needing a list instance.
#Region " Imports Statements "

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core 
Imports CALNENIX.API.Interfaces 

#End Region

#Region " ARBatchReceiptViewList Class "

Namespace AccountingInfo

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of AR Batch Receipt View objects
    ''' </summary>
    ''' 
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.DescriptionAttribute("A collection of AR Batch Receipt View objects")> _
    <ComponentModel.Bindable(True)> _
    Public Class ARBatchReceiptViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.AccountingInfo.IARBatchReceiptViewList

#Region " Constructors "

        ''' <summary>
        ''' Default constructor; it passes no name or scope, so InitializeClass falls back to the
        ''' default list name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit to the base constructor, which receives
        ''' them before any filter is set by Fill.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Passes a name and a parent object to the base class; InitializeClass keeps a non-empty
        ''' name rather than overwriting it.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute; it hands the
        ''' serialized state and context to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " InitializeClass() method "

        ''' <summary>
        ''' The order of steps matters: the interface fields must be set before the matching type
        ''' lookups on the next lines, and InitializeSchema later reads _ListInterface to name the
        ''' schema.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a name supplied through a constructor survives
            ' initialization.
            If Me.Name.Length = 0 Then
                Me.Name = "ARBatchReceiptViewList"
            End If

            Me.CALNENIXNamespace = NamespaceEnum.AccountingInfo
            _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptViewList)
            ' The concrete list type comes from the App registry, looked up by interface rather
            ' than named directly, so it depends on _ListInterface being assigned just above.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptView)
            ' The item type is resolved the same way; PropertyDescriptors repeats this lookup on
            ' its own because it is shared and cannot read these instance fields.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Item(int) property "

        ''' <summary>
        ''' Returns a reference to the specified item using a 0-based index value
        ''' </summary>
        ''' <param name="nIndex"></param>
        ''' <returns>A reference to an object that implements the IARBatchReceiptView interface</returns>
        ''' <remarks>
        ''' This property will return a null reference if the list is empty or if the specified index is out of range
        ''' </remarks>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARBatchReceiptView
            Get
                ' Out-of-range indexes return Nothing instead of raising an error. For example,
                ' with three items, index 3 or index -1 both skip this branch and fall through to
                ' Nothing.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    ' CType raises InvalidCastException if the stored object does not implement
                    ' IARBatchReceiptView.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARBatchReceiptView)
                End If

                ' Callers must check for Nothing, because an empty list or a bad index both end
                ' here.
                Return Nothing
            End Get
        End Property

#End Region

#Region "Fill() method "

        '***************************************************************************************
        '* 
        '*      SUB: Fill
        '*  PURPOSE: Fills the list with objects that meet the specified criteria
        '*           criteria.
        '*  RECEIVES:
        '*  RETURNS: Nothing
        '*
        '***************************************************************************************
        Overridable Overloads Sub Fill(ByVal ReceiptNumber As Long, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String)

            ' The filter is reset first so that this call's four criteria are not layered onto
            ' criteria from an earlier call.
            Me.Filter.Reset()
            ' The four filter names match the schema properties with KeyPosition 1 to 4, so a fill
            ' selects the rows for a single receipt within one batch, organization and unit.
            Me.Filter.Add("Batch", Batch)
            ' The filter takes strings, so the Long receipt number is converted with CStr; for
            ' example, 12345 becomes "12345".
            Me.Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' This calls the parameterless Fill inherited from the base class, which works from
            ' the filter just set up.
            Me.Fill()
        End Sub

#End Region

#Region " Add() method "

        ''' <summary>
        ''' Adds an object reference to the list
        ''' </summary>
        ''' <param name="item">An object that implements the IARBatchReceiptView interface</param>
        ''' <returns>The index of the object after it is added to the list</returns>
        ''' <remarks></remarks>
        Public Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptView) As Integer Implements CALNENIX.API.AccountingInfo.IARBatchReceiptViewList.Add

            'Tell the base class to add the object reference to the list
            MyBase.Add(CType(Item, IBusinessObject))

            'Return the index of the newly added object
            Return Count - 1

        End Function

#End Region

#Region " AddNew() method "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a new object and adds it to the list. 
        ''' </summary> 
        ''' 
        ''' <remarks></remarks>
        ''' -----------------------------------------------------------------------------
        Public Function AddNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptView Implements CALNENIX.API.AccountingInfo.IARBatchReceiptViewList.AddNew

            ' Casting Me to BindingList(Of IBusinessObject) selects the binding list's own AddNew
            ' instead of this function, which would otherwise call itself. The created object goes
            ' through the binding-list add path and is added to the list. DirectCast then fails if
            ' that object does not implement IARBatchReceiptView.
            Return DirectCast(CType(Me, ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AccountingInfo.IARBatchReceiptView)

        End Function

#End Region

#Region " CreateNew() method "

        ''' <summary>
        ''' Creates a new object that is returned as an IARBatchReceiptView reference.  This does not add the new
        ''' object to the collection.
        ''' </summary>
        ''' <returns>A reference to an object that supports the IARBatchReceiptView interface.</returns>
        ''' <remarks>This does not add the created object to the collection</remarks>
        Public Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptView Implements CALNENIX.API.AccountingInfo.IARBatchReceiptViewList.CreateNew

            ' Unlike AddNew, the object created here is not added to the collection; the caller
            ' owns it and must call Add to put it in the list.
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            ' The new-object flag marks the item as not yet saved.
            Item.IsNewObjectFlag = True

            Return CType(Item, CALNENIX.API.AccountingInfo.IARBatchReceiptView)

        End Function

#End Region

#Region " Remove() Method "

        '*****************************************************************************
        '*      Function: Remove
        '*  Description: Removes the given object from the collection
        '*
        '*       Inputs: ByVal Item As IARBatchReceiptView - object to remove from the collection 
        '*      Outputs: 
        '*****************************************************************************
        Public Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptView) Implements CALNENIX.API.AccountingInfo.IARBatchReceiptViewList.Remove
            ' The CType conversion selects the base Remove overload that takes IBusinessObject.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " InitializeSchema() Method "

        ''' <summary>
        ''' Builds one schema that describes every item property, then registers it with the list.
        ''' Every property is given AccessModifiers.ProtectedSet. The key is organization (1), org
        ''' unit (2), batch (3) and receipt number (4), which is the same set Fill filters on and
        ''' the Orders relationship joins on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim pSchema As ISchema
            pSchema = New CALNENIX.API.Core.Schema

            With pSchema
                ' The schema is named after the list interface's full name, so InitializeClass
                ' must already have assigned _ListInterface.
                .Name = _ListInterface.FullName

                .ItemCaption = "AR Batch Receipt View"

                .TableName = "FAR_BATCH_RECEIPT_VW"
                ' Rows come from a database view rather than a table, as the DatabaseObjectType
                ' setting records.
                .DatabaseObjectType = DatabaseObjectTypeEnum.View

                'begin property Batch
                Dim batchInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With batchInfo
                    .Name = "Batch"
                    .ColumnName = "BATCH"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Batch"
                    .Description = "This value property displays the batch ID."

                    .IsValueType = True
                    .IsRequired = True

                    ' Batch is the third key part and is stored in uppercase with at most 10
                    ' characters.
                    .KeyPosition = 3
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MaxLength = 10
                    .Capitalization = CapitalizationRuleEnum.Uppercase

                    .AccessModifier = AccessModifiers.ProtectedSet

                    .TypeRef = "BATCH_ID"

                End With

                .Add(batchInfo)
                'end property Batch

                'begin property ReceiptNumber
                Dim receiptNumberInfo As New CALNENIX.API.Core.LongValuePropertyInfo
                With receiptNumberInfo
                    .Name = "ReceiptNumber"
                    .ColumnName = "RECEIPT_NO"

                    .Type = GetType(Long)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Receipt Number"
                    .Description = "This value property displays the receipt number."

                    .IsValueType = True
                    .IsRequired = True

                    ' ReceiptNumber is the last key part. Its range of plus or minus 999999999999
                    ' allows up to twelve digits.
                    .KeyPosition = 4
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MinValue = -999999999999L
                    .MaxValue = 999999999999L

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "NUMERIC_ID"
                End With

                .Add(receiptNumberInfo)
                'end property ReceiptNumber

                'begin property BaseAmount
                Dim baseAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
                With baseAmountInfo
                    .Name = "BaseAmount"
                    .ColumnName = "BASE_AMOUNT"

                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Base Amount"
                    .Description = "This value property displays the base amount."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' This range allows 13 integer digits and 2 decimal places; ActualAmount uses
                    ' the same range and AMOUNT type reference.
                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "AMOUNT"

                End With

                .Add(baseAmountInfo)
                'end property BaseAmount

                'begin property MasterCustomerId
                Dim masterCustomerIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With masterCustomerIdInfo
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Payor ID"
                    .Description = "This value property displays the payor customer ID."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' The maximum length is read from the application runtime parameters when the
                    ' schema is built, not fixed here. IDs are uppercased and padded on the left
                    ' with the character 0, with no prefix.
                    .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = String.Empty

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "CUSTOMER_ID"

                End With

                .Add(masterCustomerIdInfo)
                'end property MasterCustomerId

                'begin property SubCustomerId
                Dim subCustomerIdInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
                With subCustomerIdInfo
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"

                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Sub ID"
                    .Description = "This value property displays the payor subcustomer ID."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' SubCustomerId defaults to 0 and allows plus or minus 999, so it holds at
                    ' most three digits.
                    .DefaultValue = 0

                    .MinValue = -999
                    .MaxValue = 999

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "SUB_SEQUENCE"

                End With

                .Add(subCustomerIdInfo)
                'end property SubCustomerId

                'begin property LabelName
                Dim labelNameInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With labelNameInfo
                    .Name = "LabelName"
                    .ColumnName = "LABEL_NAME"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Payor"
                    .Description = "This value property displays the payor."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' LabelName is the only property here marked as available for advanced search.
                    .MaxLength = 8000

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "varchar"

                    .IsAvailableforAdvancedSearch = True
                End With

                .Add(labelNameInfo)
                'end property LabelName

                'begin property CurrencyCode
                Dim currencyCodeInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With currencyCodeInfo
                    .Name = "CurrencyCode"
                    .ColumnName = "CURRENCY_CODE"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Currency"
                    .Description = "This value property displays the currency code."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' The currency code is limited to 6 characters and, unlike the ID fields, has
                    ' no capitalization rule.
                    .MaxLength = 6

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "CURRENCY"
                End With

                .Add(currencyCodeInfo)
                'end property CurrencyCode

                'begin property ExchangeRate
                Dim exchangeRateInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
                With exchangeRateInfo
                    .Name = "ExchangeRate"
                    .ColumnName = "XRATE"

                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Exchange Rate"
                    .Description = "This value property displays the exchange rate."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    ' The exchange-rate range is plus or minus one billion, with the lower bound
                    ' written as the negated upper bound.
                    .MinValue = 1000000000D * -1
                    .MaxValue = 1000000000D

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "EXCHANGE_RATE"
                End With

                .Add(exchangeRateInfo)
                'end property ExchangeRate

                'begin property ActualAmount
                Dim actualAmountInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
                With actualAmountInfo
                    .Name = "ActualAmount"
                    .ColumnName = "ACTUAL_AMOUNT"

                    .Type = GetType(Decimal)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Receipt Amount"
                    .Description = "This value property displays the actual amount."

                    .IsValueType = True
                    .IsRequired = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MinValue = -9999999999999.99D
                    .MaxValue = 9999999999999.99D

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "AMOUNT"

                End With

                .Add(actualAmountInfo)
                'end property ActualAmount

                'begin property CheckReference
                Dim checkReferenceInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With checkReferenceInfo
                    .Name = "CheckReference"
                    .ColumnName = "CHECK_REFERENCE"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Check Number"
                    .Description = "This value property displays the check reference."

                    ' CheckReference and CCReference are the only data values not marked as
                    ' required. CheckReference is also the only property with Low fill priority,
                    ' while all the others use Medium.
                    .IsValueType = True

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Low

                    .MaxLength = 8000

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "varchar"

                End With

                .Add(checkReferenceInfo)
                'end property CheckReference

                'begin property CCReference
                Dim ccReferenceInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With ccReferenceInfo
                    .Name = "CCReference"
                    .ColumnName = "CC_REFERENCE"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Credit Card Number"
                    .Description = "This value property displays the credit card reference number."

                    .IsValueType = True

                    ' The credit card reference is capped at 50 characters and has its own
                    ' CREDIT_CARD_NUMBER type reference.
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MaxLength = 50

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "CREDIT_CARD_NUMBER"

                End With

                .Add(ccReferenceInfo)
                'end property CCReference

                'begin property OrganizationId
                Dim organizationIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With organizationIdInfo
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."

                    .IsValueType = True
                    .IsRequired = True

                    ' OrganizationId is the first key part; OrganizationUnitId below is the
                    ' second, and both are at most 8 uppercase characters.
                    .KeyPosition = 1
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "ORG"

                End With

                .Add(organizationIdInfo)
                'end property OrganizationId

                'begin property OrganizationUnitId
                Dim organizationUnitIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
                With organizationUnitIdInfo
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"

                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataValue

                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."

                    .IsValueType = True
                    .IsRequired = True

                    .KeyPosition = 2
                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .MaxLength = 8
                    .Capitalization = CapitalizationRuleEnum.Uppercase

                    .AccessModifier = AccessModifiers.ProtectedSet
                    .TypeRef = "ORG"

                End With

                .Add(organizationUnitIdInfo)
                'end property OrganizationUnitId

                'begin property ReceiptTypeCode
                Dim receiptTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
                With receiptTypeCodeInfo
                    .Name = "ReceiptTypeCode"
                    .ColumnName = "RECEIPT_TYPE_CODE"
                    .IsValueType = True

                    ' Code properties use the code list type as their Type instead of a primitive
                    ' type, and they are paired with lookup parameters below.
                    .PropertyType = PropertyTypeEnum.Code
                    .Type = GetType(ReceiptTypeList)

                    .Caption = "Receipt Type"
                    .Description = "This code property displays the Receipt Type codes."

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .IsRequired = True

                    .AccessModifier = AccessModifiers.ProtectedSet

                    'CODES ARE NOT SECURED, therefore AccessModes Is always PublicRead for Codes!

                    .Parameters.Add(
                        New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
                    ' The receipt type lookup is parameterized by both the ORG_ID and ORG_UNIT_ID
                    ' columns, so valid codes depend on the row's organization and unit.
                    .Parameters.Add(
                        New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))

                End With

                .Add(receiptTypeCodeInfo)
                'end property ReceiptTypeCode

                'begin property ReceiptStatusCode
                Dim receiptStatusCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
                With receiptStatusCodeInfo
                    .Name = "ReceiptStatusCode"
                    .ColumnName = "RECEIPT_STATUS_CODE"
                    .IsValueType = True

                    .PropertyType = PropertyTypeEnum.Code
                    ' Status codes come from the general AppCode type, narrowed by the fixed Type
                    ' parameter RECEIPT_STATUS. This parameter passes False where the receipt type
                    ' parameters pass True.
                    .Type = GetType(AppCode)

                    .Caption = "Receipt Status"
                    .Description = "This code property displays the Receipt Status codes."

                    .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium

                    .IsRequired = True

                    .AccessModifier = AccessModifiers.ProtectedSet

                    'CODES ARE NOT SECURED, therefore AccessModes Is always PublicRead for Codes!

                    .Parameters.Add(
                        New CALNENIX.API.Core.CodeParameter("Type", "RECEIPT_STATUS", False))

                End With

                .Add(receiptStatusCodeInfo)
                'end property ReceiptStatusCode

                'begin property Orders
                Dim ordersInfo As New CALNENIX.API.Core.ListPropertyInfo()
                ' Orders has no column of its own. Its contents are linked through the
                ' relationship pairs that follow, which target the order view list interface.
                With ordersInfo
                    .Name = "Orders"
                    .Type = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList)
                    .PropertyType = PropertyTypeEnum.ObjectList
                    .Caption = "Receipt Orders"
                    .Description = "This list property populates all orders processed by a given receipt."
                    .IsValueType = False

                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptOrderViewList)

                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0

                    ' Each pair links the same-named property on the receipt and the order;
                    ' together the four pairs repeat the receipt's full key, and none of them
                    ' propagates values.
                    .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.None))
                    .Relationship.Add(New RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.None))

                    ' The relationship is declared as parent-child, with this receipt view as the
                    ' parent of its order views.
                    .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild

                    .AccessModifier = AccessModifiers.ProtectedSet

                End With

                .Add(ordersInfo)
                'end property Orders

            End With

            ' The schema is registered only after all property infos have been added to it.
            Me.Schemas.Add(pSchema)

        End Sub

#End Region

#Region " PropertyDescriptors() method "

        '*****************************************************************************
        '*      Procedure:  PropertyDescriptors
        '*    Description: Returns the property descriptors for this collection.
        '*
        '*       Inputs:  
        '*      Outputs: 
        '*****************************************************************************
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Because this function is shared, it resolves the item type itself rather than
            ' reading _ItemType, which is set per instance.
            Dim pTypeinfo As System.Type
            pTypeinfo = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARBatchReceiptView))
            Dim PD As System.Reflection.MethodInfo
            ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors
            ' method declared on a base class of the item type.
            PD = pTypeinfo.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If PD Is Nothing Then
                ' With no such method, the descriptors come from standard reflection over the item
                ' type through TypeDescriptor.
                Return ComponentModel.TypeDescriptor.GetProperties(pTypeinfo)
            Else
                ' The method is shared, so it is invoked with no target and no arguments.
                ' DirectCast requires its result to be a PropertyDescriptorCollection.
                Return DirectCast(PD.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

#End Region

End Namespace
