' Keeps an in-memory, bindable list of fund-raising procurement contact records and describes how
' each record maps to the FND_PROCUREMENT_CONTACT table. InitializeClass names the collection and
' resolves the concrete list and item types from their interfaces through App. InitializeSchema
' then builds the schema from those values: one entry per column, two code lookups and two related
' lists reaching customer and customer-address data. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap the untyped base collection and cast to the contact interface. Fill(id)
' narrows the base filter to a single contact key before loading.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
    ''' <summary>
    ''' Bindable and ListBindable let the collection act as a data-binding source. Serializable
    ''' works with the SerializationInfo constructor below so the collection can go through .NET
    ''' binary serialization.
    ''' </summary>
    <DescriptionAttribute("A collection of Fund Raising Procurement Contact objects"), _
       ComponentModel.Bindable(True), _
       ListBindable(True), _
       Serializable()> _
    Public Class FundRaisingProcurementContacts
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts

#Region " Class Support Code "

        Public Sub New()
            'parameterless constructor for serialization
        End Sub

        ''' <summary>
        ''' Passes the organization and organization-unit identifiers straight to the base
        ''' collection, with no further setup here.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the collection under a caller-chosen name for a parent business object.
        ''' InitializeClass keeps this name because it only fills in a default when the name is
        ''' empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the standard ISerializable deserialization constructor. All state is restored by
        ''' the base collection.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' A name given through the Name/ParentObject constructor survives. Only an empty name is
        ''' replaced with "FundRaisingProcurementContacts".
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If [Name].Length = 0 Then
                [Name] = "FundRaisingProcurementContacts"

            End If
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            ' Each interface is stored before App resolves its concrete API type, because the
            ' lookup on the next line reads the field just set. InitializeSchema later uses
            ' _ListInterface as the schema name.
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " Public Properties "
        ''' <summary>
        ''' The index is checked against Items.Count before the base indexer is called. For a list
        ''' of 3 items, indexes 0 to 2 return a contact, while -1 or 3 return Nothing instead of
        ''' throwing. Both comparisons are evaluated because the code uses And rather than AndAlso.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact)
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Reset clears any earlier criteria, so the load matches on the key alone. The id goes
        ''' into the filter as text, so 42 becomes "42". The filter name is the schema property with
        ''' KeyPosition 1, defined further down. Calling the parameterless Fill then loads through
        ''' the base collection.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingProcurementContactId As Long)
            Filter.Reset()
            Filter.Add("FundRaisingProcurementContactId", CStr(FundRaisingProcurementContactId))
            Fill()
        End Sub
        ''' <summary>
        ''' After the base add, the returned index is taken as the last position. With two items
        ''' already present, the new contact is reported at index 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function
        ''' <summary>
        ''' The base collection creates the new item, and it is only cast to the contact interface
        ''' here.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact)
        End Function
        ''' <summary>
        ''' IsNewObjectFlag is set on the object from BaseCreateNew before the cast. Callers
        ''' therefore receive it already marked as new. No Add call is made in this method.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact
            Dim NewObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            Return CType(NewObject, CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact)
        End Function
        ''' <summary>
        ''' The contact is passed to the base Remove as an IBusinessObject, so removal follows the
        ''' base collection's own matching.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region " Schema Initialization "

        ''' <summary>
        ''' Builds one schema, one property-info object per field, and registers it at the end. The
        ''' property names defined here are the ones that Fill and the relationship pairs refer to
        ''' by string. A renamed property must be renamed in those places too.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()

            With Schema
                ' The schema name is the full name of the list interface, which InitializeClass
                ' sets. InitializeSchema therefore depends on InitializeClass having run first.
                .Name = _ListInterface.FullName
                .ItemCaption = "Fund Raising Procurement Contact"
                .TableName = "FND_PROCUREMENT_CONTACT"
                .DatabaseObjectType = DatabaseObjectTypeEnum.Table
            End With

            ' Although the variable name mentions the contact id, this entry defines the
            ' FundRaisingProcurementId column. It is the owning procurement's id: required,
            ' read-only, and limited to 0 through 999999999999.
            Dim FundRaisingProcurementContactIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
            FundRaisingProcurementContactIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo()
            With FundRaisingProcurementContactIdProperty
                .Name = "FundRaisingProcurementId"
                .ColumnName = "FND_PROCUREMENT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Procurement Id"
                .Description = "Fund Raising Procurement Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "BIGINT"
            End With
            Schema.Add(FundRaisingProcurementContactIdProperty)

            ' This is the record key (KeyPosition 1). It is auto-numbered with the number
            ' generated upfront, and read-only on update so an existing row's key cannot change.
            ' Fill(id) filters on this name.
            Dim FundRaisingProcurementContactIdIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
            FundRaisingProcurementContactIdIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo()
            With FundRaisingProcurementContactIdIdProperty
                .Name = "FundRaisingProcurementContactId"
                .ColumnName = "FND_PROCUREMENT_CONTACT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Procurement Contact Id"
                .Description = "Fund Raising Procurement Contact Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "BIGINT"
            End With
            Schema.Add(FundRaisingProcurementContactIdIdProperty)

            ' The maximum length comes from the runtime CustomerIDLength parameter, not a
            ' constant. Values are uppercased and padded on the left with '0' and no prefix, so
            ' any zeros go before the digits, as in "00012345".
            Dim MasterCustomerIdProperty As CALNENIX.API.Core.StringValuePropertyInfo
            MasterCustomerIdProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
            With MasterCustomerIdProperty
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(MasterCustomerIdProperty)

            ' This field is required and defaults to 0, within -999 through 999. Together with
            ' MasterCustomerId it identifies the constituent in both relationships below.
            Dim SubCustomerIdIdProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            SubCustomerIdIdProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo()
            With SubCustomerIdIdProperty
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(SubCustomerIdIdProperty)

            ' This field is not required, unlike the procurement id and key, so a contact can
            ' exist without a stored address id. When it is set, the ContactAddressDetail
            ' relationship uses it to pick the address.
            Dim CustomerAddressId As CALNENIX.API.Core.LongValuePropertyInfo
            CustomerAddressId = New CALNENIX.API.Core.LongValuePropertyInfo()
            With CustomerAddressId
                .Name = "CustomerAddressId"
                .ColumnName = "CUS_ADDRESS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Address Id"
                .Description = "Customer Address Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(CustomerAddressId)

            ' The field holds at most 25 characters and is offered in advanced search. The caption
            ' shown to users is "Contact Phone" while the description says "Primary Phone".
            Dim PrimaryPhoneProperty As CALNENIX.API.Core.StringValuePropertyInfo
            PrimaryPhoneProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
            With PrimaryPhoneProperty
                .Name = "PrimaryPhone"
                .ColumnName = "PRIMARY_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contact Phone"
                .Description = "Primary Phone"
                .IsValueType = True
                .MaxLength = 25
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "PHONE_NUMBER"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(PrimaryPhoneProperty)

            ' The field allows up to 100 characters and is offered in advanced search. Input must
            ' also satisfy the validation pattern below.
            Dim PrimaryEmailAddressProperty As CALNENIX.API.Core.StringValuePropertyInfo
            PrimaryEmailAddressProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
            With PrimaryEmailAddressProperty
                .Name = "PrimaryEmailAddress"
                .ColumnName = "PRIMARY_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Contact Email"
                .Description = "Primary Email Address"
                .IsValueType = True
                .MaxLength = 100
                ' An address has to match this pattern to pass validation, which needs text, an @,
                ' word characters or hyphens, a dot and more word characters.
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "EMAIL_ADDRESS"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(PrimaryEmailAddressProperty)

            ' This audit field is required, limited to 20 characters and uppercased, and it uses
            ' the USER_ID type reference.
            Dim AddedByProperty As CALNENIX.API.Core.StringValuePropertyInfo
            AddedByProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
            With AddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByProperty)

            ' Records when the row was created. It has no IsRequired setting, unlike AddedBy.
            Dim AddedOnProperty As CALNENIX.API.Core.DateValuePropertyInfo
            AddedOnProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnProperty)

            ' The user who last changed the row. It has the same 20-character uppercase rule as
            ' AddedBy but is not required, so a never-modified row can leave it empty.
            Dim ChangedByProperty As CALNENIX.API.Core.StringValuePropertyInfo
            ChangedByProperty = New CALNENIX.API.Core.StringValuePropertyInfo()
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByProperty)

            ' The date of the last change. It pairs with ChangedBy and, like it, carries no
            ' required flag.
            Dim ChangedOnProperty As CALNENIX.API.Core.DateValuePropertyInfo
            ChangedOnProperty = New CALNENIX.API.Core.DateValuePropertyInfo()
            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnProperty)

            ' This is the only numeric field here whose range includes negatives, from
            ' -999999999999 to 999999999999. The other ids start at 0.
            Dim ConcurrencyIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
            ConcurrencyIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo()
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdProperty)

            ' Free text up to 80 characters, typed as plain varchar rather than a domain type
            ' reference.
            Dim ListDonorAs As CALNENIX.API.Core.StringValuePropertyInfo
            ListDonorAs = New CALNENIX.API.Core.StringValuePropertyInfo()
            With ListDonorAs
                .Name = "ListDonorAs"
                .ColumnName = "LIST_DONOR_AS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "List Donor As"
                .Description = "List Donor As"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(ListDonorAs)

            ' The range tops out at 99999999999, which is eleven digits. That is one digit
            ' narrower than the twelve-digit limit used by the other long ids in this schema.
            Dim CreditIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
            CreditIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo()
            With CreditIdProperty
                .Name = "FundRaisingCreditId"
                .ColumnName = "FND_CREDIT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Credit Id"
                .Description = "FundRaising Credit Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 99999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "BIGINT"
            End With
            Schema.Add(CreditIdProperty)

            ' This code is required and is validated against the lookup table identified by type
            ' CONTACT_TYPE in subsystem FND. It is typed as AppCode rather than a plain string.
            Dim ContactTypeCodeProperty As CALNENIX.API.Core.CodePropertyInfo
            ContactTypeCodeProperty = New CALNENIX.API.Core.CodePropertyInfo()
            With ContactTypeCodeProperty
                .Name = "ContactTypeCode"
                .ColumnName = "CONTACT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                ' code parameters - describe the lookup table, used for data-validation
                .Caption = "Contact Type"
                .Description = "Contact Type Code"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CONTACT_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))

            End With
            Schema.Add(ContactTypeCodeProperty)
            ' This code is optional and is looked up under type ADDRESS_TYPE in subsystem CUS. Its
            ' value also feeds the address relationship, where it matches the target's
            ' AddressTypeCode.
            Dim CustomerAddressTypeCodeProperty As CALNENIX.API.Core.CodePropertyInfo
            CustomerAddressTypeCodeProperty = New CALNENIX.API.Core.CodePropertyInfo()
            With CustomerAddressTypeCodeProperty
                .Name = "CustomerAddressTypeCode"
                .ColumnName = "CUS_ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                ' code parameters - describe the lookup table, used for data-validation
                .Caption = "Customer Address Type Code"
                .Description = "Customer Address Type Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            End With
            Schema.Add(CustomerAddressTypeCodeProperty)

            ' This entry sets no ColumnName, so it is not a table column. It resolves zero or one
            ' customer (MinOccurs 0, MaxOccurs 1). The match requires both MasterCustomerId and
            ' SubCustomerId to equal the customer's fields of the same names, with propagation set
            ' to Always.
            Dim ContactConstituentInfoProperty As CALNENIX.API.Core.ListPropertyInfo
            ContactConstituentInfoProperty = New CALNENIX.API.Core.ListPropertyInfo()
            With ContactConstituentInfoProperty
                .Name = "ContactConstituentInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Contact Constituent Info"
                .Description = "This list property displays info of the constituent used as contact."
                .IsValueType = False
                ' relationship
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            Schema.Add(ContactConstituentInfoProperty)

            ' Selects at most one customer address detail, matched on four keys. Customer ids and
            ' CustomerAddressId map by the same names. CustomerAddressTypeCode is the only pair
            ' whose target name differs, mapping to AddressTypeCode.
            Dim ContactAddressDetailProperty As CALNENIX.API.Core.ListPropertyInfo
            ContactAddressDetailProperty = New CALNENIX.API.Core.ListPropertyInfo()
            With ContactAddressDetailProperty
                .Name = "ContactAddressDetail"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Contact Address Detail"
                .Description = "This list property displays the address to be used for communication with contact."
                .IsValueType = False
                ' relationship
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CustomerAddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.Always))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
            End With
            Schema.Add(ContactAddressDetailProperty)

            ' Every property above is attached to the local Schema object only. Without this
            ' registration in Schemas, none of these definitions would be part of the collection.
            Schemas.Add(Schema)

        End Sub

#End Region

        ''' <summary>
        ''' This shared method needs no instance. It resolves the concrete item type through App,
        ''' then looks for a public static PropertyDescriptors method, which FlattenHierarchy lets
        ''' it find on a base class too. If one exists, it is invoked with no target and no
        ''' arguments. Otherwise the descriptors come from TypeDescriptor.GetProperties on that
        ''' type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim DescriptorsMethod As MethodInfo
            Dim ApiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContact))
            DescriptorsMethod = ApiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If DescriptorsMethod Is Nothing Then
                Return TypeDescriptor.GetProperties(ApiType)
            End If
            Return CType(DescriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
