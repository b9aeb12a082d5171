' Provides a strongly typed collection of customer credit card business objects on top of the
' generic BusinessObjectCollection, and describes their data to that base. InitializeClass sets a
' default name and the namespace. It also records the list and item interfaces, resolving each
' interface to its concrete type through App.GetAPITypeForInterface. InitializeSchema then builds
' a single schema for the CUS_CREDIT_CARD table, read from the list interface that InitializeClass
' stored, so that step must come first. The schema holds column-mapped properties, two associated
' lookups and a set of properties with no column. Fill by id builds a key filter and hands off to
' the parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members forward to the
' base, and the shared PropertyDescriptors reads its descriptors from the resolved item type.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' --
    ''' -- A collection of CustomerCreditCard objects.
    ''' --
    <Serializable()>
    <Bindable(True)>
    <ComponentModel.Description("A collection of CustomerCreditCard objects.")>
    <ListBindable(True)>
    Public Class CustomerCreditCards
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards

#Region "Constructors/Destructors"

#Region "   -- Scalar constructors"

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base collection.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' constructor; this class keeps neither value itself.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

#End Region 'End of scalar constructors.

#Region "   -- Default constructors"

        ''' <summary>
        ''' Used when the collection belongs to a parent business object. InitializeClass replaces
        ''' Name with "CustomerCreditCards" only when it is empty, so a non-empty name given here
        ''' survives, provided it is set before that call.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

#End Region 'End of default constructors.

#Region "   -- Deserialization constructors"

        ''' <summary>
        ''' Has the signature .NET serialization looks for when deserializing a type that uses
        ''' custom serialization; restoring the state is left entirely to the base.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'End of deserialization constructors.

#End Region 'End of constructors/destructors.

#Region "Public properties"

        ''' <summary>
        ''' Bounds-checked typed indexer that returns Nothing instead of throwing. For example, with
        ''' 3 items, indexes 0 to 2 return the base item, while -1 or 3 return Nothing. Because And
        ''' does not short-circuit, both comparisons are always evaluated, which is harmless here.
        ''' </summary>
        Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCreditCard Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                End If

                ' Reached for any negative index or any index at or past Items.Count, which
                ' includes every index when the collection is empty.
                Return Nothing
            End Get
        End Property

#End Region 'End of public properties.

#Region "Protected properties interface"

#End Region 'End of protected properties interface.

#Region "Friend properties interface"

#End Region 'End of friend properties interface  

#Region "Shared methods"

#End Region 'End of shared methods.

#Region "Protected methods interface"

        ''' <summary>
        ''' Sets up the identity and type metadata the base collection works with. The concrete list
        ''' and item types are looked up from their interfaces at run time rather than named here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Name is read through Length with no null check, so Name must not be Nothing when
            ' this runs; an empty name gets the default.
            If Name.Length = 0 Then Name = "CustomerCreditCards"
            Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
            MyBase._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCards)
            ' Must follow the assignment of _ListInterface, because the lookup reads that field;
            ' swapping the two lines would pass Nothing to GetAPITypeForInterface.
            MyBase._ListType = Global.App.GetAPITypeForInterface(MyBase._ListInterface)
            MyBase._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCard)
            ' Same ordering rule as the list pair: _ItemInterface must be set before the item type
            ' is resolved from it.
            MyBase._ItemType = Global.App.GetAPITypeForInterface(MyBase._ItemInterface)
        End Sub

#End Region 'End of protected methods interface.

#Region "Public methods interface"

        ''' --
        ''' -- Use this method to fill the collection.
        ''' --
        ''' -- DEV NOTE: All Overloads of the Fill method must eventually flow to the base.base.Fill() (DBEngine.Fill()) method!
        Public Overridable Overloads Sub Fill(
                CustomerCreditCardId As Long)

            ' The filter is reset before the key is added, so that this overload queries by the
            ' card id alone.
            Filter.Reset()

            ' The id goes in as text under the property name CustomerCreditCardId, which is the
            ' schema's only keyed property (KeyPosition 1, column CUS_CREDIT_CARD_ID). For
            ' example, 42 is added as "42".
            Filter.Add("CustomerCreditCardId", CStr(CustomerCreditCardId))

            ' This overload loads nothing itself; it delegates to the parameterless Fill, which
            ' runs with the filter just built.
            Me.Fill()

        End Sub

        ''' --
        ''' -- Use this function to add an existing item to the collection.
        ''' -- Returns the index of added item.
        ''' --
        Public Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCreditCard) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards.Add

            ' Insertion, including any checks on the item, is handled by the base.
            MyBase.Add(Item)
            ' The index is derived as Count - 1, so it points at the new item only if the base
            ' appends to the end. For example, with 4 items before the call, it returns 4.
            Return MyBase.Count - 1

        End Function

        ''' --
        ''' -- Use this function to add a new, empty item to the collection.
        ''' --
        ''' -- Returns the newly created and added CustomerCreditCard object.
        ''' --
        Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCreditCard Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards.AddNew

            ' Both creation and insertion happen in the base; the new object is returned through
            ' the item interface.
            Return MyBase.AddNew()

        End Function

        ''' --
        ''' -- Use this function to create a new, empty item.
        ''' --
        ''' -- Returns a newly created but unbound CustomerCreditCard object.
        ''' --
        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCreditCard Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards.CreateNew
            ' The object is created by the base, but unlike AddNew it is not placed in the list;
            ' to include it, a caller must pass it to Add.
            Dim nb As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Marks the object as new, so that it is distinguished from one loaded through Fill.
            nb.IsNewObjectFlag = True
            ' Returned through an implicit conversion from IBusinessObject, which succeeds at run
            ' time only if the created object implements ICustomerCreditCard.
            Return nb
        End Function

        ''' --
        ''' -- Use this to remove a CustomerCreditCard from the list.
        ''' --
        Public Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCreditCard) Implements CALNENIX.API.CustomerInfo.ICustomerCreditCards.Remove

            ' Removal is entirely the base's; passing an item that is not in the list is handled,
            ' or not, there.
            MyBase.Remove(Item)

        End Sub

        ''' --
        '''  -- Initializes schema collection.
        ''' --
        Protected Overrides Sub InitializeSchema()
            'Initialize our schema
            Dim oReceiptTypeListPropertyInfo As CALNENIX.API.Core.CodePropertyInfo
            ' These property infos are declared up front and assigned with New further down,
            ' whereas the others are declared where they are built; either way, each one ends up
            ' in the same schema.
            Dim oReceiptTypeInfoPropertyInfo As CALNENIX.API.Core.ListPropertyInfo
            Dim oRecursionPropertyInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
            Dim oCustomerOrderCreditCardDetailViewPropertyInfo As API.Core.ObjectValuePropertyInfo

            ' Builds the one schema this collection registers. Properties are added in the order
            ' they appear below, and each names both a property and, where it has one, its
            ' CUS_CREDIT_CARD column.
            Dim nSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' Reads _ListInterface, so InitializeClass must already have run; otherwise this line
            ' throws on a null reference.
            nSchema.Name = _ListInterface.FullName
            nSchema.ItemCaption = "Customer Credit Card"
            nSchema.TableName = "CUS_CREDIT_CARD"
            nSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' MasterCustomerId
            Dim oMasterCustomerIdPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Payor id: required, flagged read-only on update, upper-cased, and padded by
            ' prepending "0" characters with no prefix.
            With oMasterCustomerIdPropertyInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Payor ID"
                .Description = "This value property displays the payor ID."
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                ' The maximum length comes from a runtime parameter rather than a constant, so
                ' App.ApplicationRuntimeParameters must be available whenever the schema is built.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Prepend
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "CUSTOMER_ID"
            End With
            nSchema.Add(oMasterCustomerIdPropertyInfo)

            ' SubCustomerId
            Dim oSubCustomerIdPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oSubCustomerIdPropertyInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Sub ID"
                .Description = "This value property displays the sub ID."
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                ' Sub id values are limited to the range 0 through 999.
                .MinValue = 0
                .MaxValue = 999

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "SUB_SEQUENCE"
            End With
            nSchema.Add(oSubCustomerIdPropertyInfo)

            ' OrganizationId
            Dim oOrganizationIdPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationIdPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                ' Organization and organization unit ids are both capped at 8 characters and
                ' upper-cased, and both reference the "ORG" type.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "ORG"
            End With
            nSchema.Add(oOrganizationIdPropertyInfo)

            ' OrganizationUnitId
            Dim oOrganizationUnitIdPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationUnitIdPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit."
                .IsValueType = True

                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper

                .AccessModifier = AccessModifiers.ProtectedInternal

                .TypeRef = "ORG"
            End With
            nSchema.Add(oOrganizationUnitIdPropertyInfo)

            ' AddedBy
            Dim oAddedByPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddedByPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True

                ' AddedBy is required, while ChangedBy below has no IsRequired setting; the two
                ' share the 20-character upper-case USER_ID form.
                .IsRequired = True

                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "USER_ID"
            End With
            nSchema.Add(oAddedByPropertyInfo)

            ' AddedOn
            Dim oAddedOnPropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oAddedOnPropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "datetime"
            End With
            nSchema.Add(oAddedOnPropertyInfo)

            ' ChangedBy
            Dim oChangedByPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person that last modified this record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "USER_ID"
            End With
            nSchema.Add(oChangedByPropertyInfo)

            ' ChangedOn
            Dim oChangedOnPropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oChangedOnPropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "datetime"
            End With
            nSchema.Add(oChangedOnPropertyInfo)

            ' ConcurrencyId
            Dim oConcurrencyIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oConcurrencyIdPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True

                ' Defaults to 0 and ranges from 0 to 999999999999. That literal exceeds Int32, so
                ' Visual Basic types it as Long, which matches the Int64 property type.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "CONCURRENCY_ID"
            End With
            nSchema.Add(oConcurrencyIdPropertyInfo)

            ' CustomerCreditCardId
            Dim oCustomerCreditCardIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oCustomerCreditCardIdPropertyInfo
                .Name = "CustomerCreditCardId"
                .ColumnName = "CUS_CREDIT_CARD_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Customer Credit Card Id"
                .Description = "This value property displays the customer's credit card number."
                .IsValueType = True

                ' The id is auto-numbered with the number generated upfront, and KeyPosition 1
                ' below makes it the only key property in this schema.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True

                .IsRequired = True
                ' Like the customer and organization ids, this key is flagged read-only on update.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "NUMERIC_ID"
            End With
            nSchema.Add(oCustomerCreditCardIdPropertyInfo)

            ' CustomerCreditCardProfileId
            Dim oCustomerCreditCardProfileIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oCustomerCreditCardProfileIdPropertyInfo
                .Name = "CustomerCreditCardProfileId"
                .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Customer Credit Card Profile Id"
                .Description = "This value property displays the customer credit card profile id."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
                .TypeRef = "NUMERIC_ID"
            End With
            nSchema.Add(oCustomerCreditCardProfileIdPropertyInfo)

            ' ReceiptTypeCode
            oReceiptTypeListPropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            With oReceiptTypeListPropertyInfo
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' A code property whose Type is the receipt-type code list class, unlike the plain
                ' CLR types used for the value properties above.
                .Type = GetType(API.Core.ReceiptTypeList)

                .Caption = "Receipt Type"
                .Description = "This code property displays the receipt type."
                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                .AccessModifier = AccessModifiers.ProtectedInternal

                ' The receipt types offered are narrowed by four parameters. The organization and
                ' unit are given by their column names and flagged True, while
                ' CREDIT_CARD_RECEIPT_FLAG and ACTIVE_FLAG carry the literal "Y" and are flagged
                ' False.
                .Parameters.Add(New API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                .Parameters.Add(New API.Core.CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
                .Parameters.Add(New API.Core.CodeParameter("ACTIVE_FLAG", "Y", False))
            End With
            nSchema.Add(oReceiptTypeListPropertyInfo)

            ' ReceiptTypeInfo
            oReceiptTypeInfoPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            With oReceiptTypeInfoPropertyInfo
                .Name = "ReceiptTypeInfo"
                .Type = GetType(CALNENIX.API.AccountingInfo.IARReceiptType)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Receipt Type Info"
                .Description = "This list property displays receipt type info."
                .IsValueType = False
                ' Associated link to at most one receipt type (MinOccurs 0, MaxOccurs 1). It is
                ' matched on three same-named properties: organization, unit and receipt type
                ' code, each with OnAdd propagation.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.Associated
                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oReceiptTypeInfoPropertyInfo)

            ' Customer
            Dim oCustomerPropertyInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oCustomerPropertyInfo
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List

                .Caption = "Customer Information"
                .Description = "This list property displays customer info."
                .IsValueType = False

                ' Associated link to at most one customer, matched on MasterCustomerId plus
                ' SubCustomerId; both must agree for a customer to pair with this card.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = RelationshipTypeEnum.Associated
                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCustomerPropertyInfo)

            ' CCReferenceDecrypted
            Dim oCCReferencePropertyDecryptedInfo As New API.Core.StringValuePropertyInfo
            With oCCReferencePropertyDecryptedInfo
                ' From here to the end of the schema, every value property is declared without a
                ' ColumnName, so none of them maps to a CUS_CREDIT_CARD column.
                .Name = "CCReferenceDecrypted"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Card Number"
                .Description = "This transient property displays the customer's credit card number (unencrypted)."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCReferencePropertyDecryptedInfo)

            ' CCExpirationDate
            Dim oCCExpirationDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oCCExpirationDatePropertyInfo
                .Name = "CCExpirationDate"
                ' The expiration date is typed as a full DateTime; no range or format is set in
                ' the schema.
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Expiration  Date"
                .Description = "This transient property displays the customer's credit card expiration date."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCExpirationDatePropertyInfo)

            ' CCName
            Dim oCCNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCNamePropertyInfo
                .Name = "CCName"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Name on Credit Card"
                .Description = "This transient property displays the customer's credit card billing name."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCNamePropertyInfo)

            ' CCAddress1
            Dim oCCAddress1PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCAddress1PropertyInfo
                .Name = "CCAddress1"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Address"
                .Description = "This transient property displays the customer's credit card address."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCAddress1PropertyInfo)

            ' CCCity
            Dim oCCCityPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCCityPropertyInfo
                .Name = "CCCity"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "City"
                .Description = "This transient property displays the customer's credit card billing city."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCCityPropertyInfo)

            ' CCState
            Dim oCCStatePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCStatePropertyInfo
                .Name = "CCState"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "State"
                .Description = "This transient property displays the customer's credit card billing state."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCStatePropertyInfo)

            ' CCPostalCode
            Dim oCCPostalCodePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCPostalCodePropertyInfo
                .Name = "CCPostalCode"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Postal Code"
                .Description = "This transient property displays the customer's credit card billing zip code."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCPostalCodePropertyInfo)

            ' CCCountryCode
            Dim oCCCountryCodePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCCCountryCodePropertyInfo
                .Name = "CCCountryCode"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Country Code"
                .Description = "This transient property displays the customer's credit card country code."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCCountryCodePropertyInfo)

            ' Cvv2Number
            Dim oCvv2NumberPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCvv2NumberPropertyInfo
                ' Like the other card fields in this block, it has no length, capitalization or
                ' required rule in the schema.
                .Name = "Cvv2Number"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Security Number"
                .Description = "This transient property displays the three digit security (CVV2) number on the back of the credit card."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCvv2NumberPropertyInfo)

            ' CCStartDate
            Dim oCCStartDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oCCStartDatePropertyInfo
                .Name = "CCStartDate"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "CC Start Date"
                .Description = "This transient property displays the customer's credit card start date."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCStartDatePropertyInfo)

            ' CCIssuerNumber
            Dim oCCIssuerNumberPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oCCIssuerNumberPropertyInfo
                .Name = "CCIssuerNumber"
                ' Issuer number is an Int32 with no MinValue or MaxValue, unlike the sub id above.
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Issuer Number"
                .Description = "This transient property displays the customer's credit card issuer number."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCIssuerNumberPropertyInfo)

            ' PartialCCAccountNumber
            Dim oPartialCCAccountNumberPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oPartialCCAccountNumberPropertyInfo
                .Name = "PartialCCAccountNumber"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Partial CC Account Number"
                .Description = "This transient property displays the partial credit card number (for security purposes)."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oPartialCCAccountNumberPropertyInfo)

            ' ReceiptTypeCodeList
            Dim oReceiptTypeCodeListPropertyInfo As New CALNENIX.API.Core.ObjectValuePropertyInfo
            With oReceiptTypeCodeListPropertyInfo
                .Name = "ReceiptTypeCodeList"
                ' The receipt type code list is carried as an object value typed ICodeList,
                ' separate from the ReceiptTypeCode code property and its filtering parameters.
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "List of receipt Types"
                .Description = "This transient property displays the receipt type code list."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oReceiptTypeCodeListPropertyInfo)

            ' CustomerCreditCardProfiles
            Dim oCustomerCreditCardProfilesPropertyInfo As New CALNENIX.API.Core.ObjectValuePropertyInfo
            With oCustomerCreditCardProfilesPropertyInfo
                .Name = "CustomerCreditCardProfiles"
                ' The profiles are held as an object value with no Relationship and no join keys,
                ' even though the numeric CustomerCreditCardProfileId column exists above.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Custome rCredit Card Profiles"
                .Description = "This transient list property displays the customer credit card profiles."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCustomerCreditCardProfilesPropertyInfo)

            ' CreditCardType
            Dim oCreditCardTypePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCreditCardTypePropertyInfo
                .Name = "CreditCardType"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Credit Card Type"
                .Description = "This transient property displays the credit card type."
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCreditCardTypePropertyInfo)

            'CCReference
            Dim oCCReferenceInfo As New API.Core.StringValuePropertyInfo
            With oCCReferenceInfo
                ' A second string reference with no column, distinct from CCReferenceDecrypted;
                ' the schema gives the two properties the same settings.
                .Name = "CCReference"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "CC Reference"
                .Description = "CCReference"
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCCReferenceInfo)

            ' RecursionPrevention
            oRecursionPropertyInfo = New API.Core.BooleanValuePropertyInfo
            With oRecursionPropertyInfo
                ' The schema registers this property as "PreventRecursion", whatever the local
                ' variable is called; lookups go by this Name.
                .Name = "PreventRecursion"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Prevent Recursion"
                .Description = "PreventRecursion"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oRecursionPropertyInfo)

            ' CustomerOrderCreditCardDetailView
            oCustomerOrderCreditCardDetailViewPropertyInfo = New API.Core.ObjectValuePropertyInfo
            With oCustomerOrderCreditCardDetailViewPropertyInfo
                .Name = "CustomerOrderCreditCardDetailView"
                ' An object-valued property typed as the order credit card detail view interface,
                ' with no relationship to drive loading.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardDetailView)
                .PropertyType = PropertyTypeEnum.Value

                .Caption = "Customer Order Credit Card Detail View"
                .Description = "CustomerOrderCreditCardDetailView"
                .IsValueType = True

                .AccessModifier = AccessModifiers.ProtectedInternal
            End With
            nSchema.Add(oCustomerOrderCreditCardDetailViewPropertyInfo)

            ' The schema is registered only after every property has been added; this method adds
            ' exactly one schema per call.
            Schemas.Add(nSchema)

        End Sub

        ''' <summary>
        ''' Returns the item type's property descriptors. It prefers a public static
        ''' PropertyDescriptors method on that type and falls back to TypeDescriptor when there is
        ''' none.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim baseObjectType As Type
            Dim baseObjectInfo As System.Reflection.MethodInfo

            ' The concrete item type is resolved from its interface. If the lookup returned
            ' Nothing, the GetMethod call on the next line would throw.
            baseObjectType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCard))
            ' FlattenHierarchy lets the search find a static method declared on a base class. With
            ' several overloads of that name, GetMethod(name, flags) raises
            ' AmbiguousMatchException.
            baseObjectInfo = baseObjectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If baseObjectInfo Is Nothing Then
                ' Without such a method, the descriptors come from standard component-model
                ' reflection over the concrete type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(baseObjectType)
            Else
                ' Invoked as a static call with no arguments, so the found method must take no
                ' parameters, and its result must be a PropertyDescriptorCollection for CType to
                ' succeed.
                Return CType(baseObjectInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region 'End of public methods interface.

    End Class 'CustomerCreditCards

End Namespace 'CALNENIX.API.Generated.CustomerInfo
