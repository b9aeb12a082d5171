' Holds a bindable, serializable collection of GL system account items and maps them to the
' FGL_SYSTEM_ACCOUNT table. InitializeClass sets the name and namespace, and resolves the list and
' item interfaces to concrete types through App. InitializeSchema then uses the list interface's
' full name to build the column map, the key, the account lookups and the linked account master
' lists. Fill(organization, unit, company) loads rows by putting the three key properties into
' Filter before calling the base Fill. Typed Add, AddNew, CreateNew and Remove shadow the base
' members so callers work in IGLSystemAccount, and the shared PropertyDescriptors method hands
' descriptor lookup to the concrete item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo
''' <summary>
''' Serializable works with the SerializationInfo constructor so the collection can be serialized
''' and rebuilt. Bindable and ListBindable expose it to component-model data binding as a list
''' source, and designers show the Description text.
''' </summary>
<Serializable(), _
    ComponentModel.Bindable(True), _
    ComponentModel.ListBindable(True), _
    ComponentModel.Description("A collection of GLSystemAccount objects.")> _
Public Class GLSystemAccounts
    Inherits BusinessObjectCollection
    Implements IGLSystemAccounts


#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection and sets nothing
    ''' itself. Setup for GL system accounts therefore has to come from the InitializeClass and
    ''' InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the new collection to an organization and org unit pair, as the base class handles
    ''' that pair.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named child of another business object. The Name passed here
    ''' survives, because InitializeClass writes the default name only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that matches the Serializable attribute; without it the runtime
    ''' cannot rebuild an instance from a serialized stream.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "


    ''' <summary>
    ''' The InitializeClass override sets the collection name and namespace.
    ''' ListInterface and ItemInterface set in this override
    ''' point to interfaces that should exist for all class implementations.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name given to a constructor is kept. Name must not
        ' be Nothing at this point, because reading Length on Nothing throws
        ' NullReferenceException.
        If Me.Name.Length = 0 Then
            Me.Name = "GLSystemAccounts"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo


        ' The interface types are stored first, and the concrete types are then looked up from
        ' them through App. InitializeSchema reads _ListInterface.FullName for the schema name, so
        ' that schema depends on this field already being set.
        Me._ListInterface = GetType(IGLSystemAccounts)
        Me._ListType = App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(IGLSystemAccount)
        Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns reference to business object GLSystemAccount stored at nIndex in the collection.
    ''' </summary>
    ''' <param name="nIndex">Index of GLSystemAccount</param>
    ''' <value>Reference to business object GLSystemAccount</value>
    ''' <returns>Reference to business object GLSystemAccount</returns>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IGLSystemAccount Implements IGLSystemAccounts.Item
        Get
            ' An index out of range returns Nothing instead of throwing. With three items, nIndex
            ' 3 or -1 gives Nothing, while 0 to 2 return the stored item cast to IGLSystemAccount.
            ' VB's And evaluates both comparisons, and neither has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IGLSystemAccount)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CompanyNumber As String)
        ' Reset clears criteria left from an earlier load, so repeated calls for different
        ' companies do not pile up filter entries.
        Filter.Reset()
        ' The three filter names match the schema properties with KeyPosition 1, 2 and 3, so the
        ' criteria cover every key property. The parameterless Fill below runs with exactly these
        ' three entries in Filter.
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("CompanyNumber", CompanyNumber)

        Fill()
    End Sub
    ''' <summary>
    ''' Adds a previously created GL System Account object to the collection.
    ''' </summary>
    ''' <returns>The index of the added object</returns>
    Public Shadows Function Add(ByVal Item As IGLSystemAccount) As Integer Implements IGLSystemAccounts.Add
        ' The returned index is Count minus one after the base add, so it points at the new item
        ' only when the add appends at the end. On an empty collection the first Add returns 0,
        ' and the second returns 1.
        MyBase.add(Item)
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As IGLSystemAccount Implements IGLSystemAccounts.AddNew
        ' Casts the item created by the base AddNew to the typed interface. If that item does not
        ' implement IGLSystemAccount, CType throws InvalidCastException.
        Return CType(MyBase.AddNew, IGLSystemAccount)
    End Function

    Public Shadows Function CreateNew() As IGLSystemAccount Implements IGLSystemAccounts.CreateNew
        ' Unlike AddNew, this method sets IsNewObjectFlag itself on the object from BaseCreateNew.
        ' The object is returned through an implicit run-time conversion from IBusinessObject to
        ' IGLSystemAccount, which throws InvalidCastException if the object lacks that interface.
        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return obj
    End Function

    ''' <summary>
    ''' Remove will remove a GL System Account business object from the collection
    ''' </summary>
    ''' <param name="Item">GLSystemAccount to remove</param>
    Public Shadows Sub Remove(ByVal Item As IGLSystemAccount) Implements IGLSystemAccounts.Remove
        ' Typed pass-through to the base Remove. Through this class and its interface, callers
        ' must pass an IGLSystemAccount.
        MyBase.Remove(Item)
    End Sub
#End Region

#Region " Get Schema "

    ''' <summary>
    ''' The InitializeSchema override is responsible for creating the schema definition.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' These variables are reused for many definitions. Each block assigns a fresh New info
        ' object before its With, so configuring the next property never changes one that was
        ' already added to the schema.
        Dim objPropertyInfo As StringValuePropertyInfo
        Dim objCodeProperty As CodePropertyInfo
        Dim objListProperty As ListPropertyInfo

        ' The schema name comes from the list interface's full name, and the item caption and
        ' table name are fixed here. DatabaseObjectType Table tells the schema its source is a
        ' table.
        Dim objSchema As ISchema = New Schema
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "GL System Account"
        objSchema.TableName = "FGL_SYSTEM_ACCOUNT"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Key part 1 of 3. Together with KeyPosition 2 on OrganizationUnitId and 3 on
            ' CompanyNumber, it makes up the record key. Both organization columns share the ORG
            ' type reference, the 8-character limit and the uppercase rule.
            objPropertyInfo = New StringValuePropertyInfo
            With objPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "ORG"
            End With
            objSchema.Add(objPropertyInfo)

            ' Key part 2 of 3, defined in the same way as OrganizationId but mapped to
            ' ORG_UNIT_ID.
            objPropertyInfo = New StringValuePropertyInfo
            With objPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "ORG"
            End With
            objSchema.Add(objPropertyInfo)

            ' Of the four audit properties, only AddedBy is required. ChangedBy, AddedOn and
            ' ChangedOn leave IsRequired unset, so the schema accepts a record in which they have
            ' no value.
            objPropertyInfo = New StringValuePropertyInfo
            With objPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objPropertyInfo)

            ' Dates need DateValuePropertyInfo instead of the string info type, hence a separate
            ' variable. The same variable is reassigned for ChangedOn below.
            Dim objDateProperty As New DateValuePropertyInfo
            With objDateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "datetime"

            End With
            objSchema.Add(objDateProperty)


            ' ChangedBy follows AddedBy's 20-character, uppercase USER_ID rules but is not
            ' required.
            objPropertyInfo = New StringValuePropertyInfo
            With objPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the last person to modify the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(objPropertyInfo)

            objDateProperty = New DateValuePropertyInfo
            With objDateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "datetime"

            End With
            objSchema.Add(objDateProperty)


            ' The variable is typed as the base ValuePropertyInfo, so the Int64 range is set
            ' through casts to LongValuePropertyInfo. The allowed range is 0 to 999999999999, a
            ' twelve-digit ceiling that fits easily within Int64.
            Dim objPropInfo As ValuePropertyInfo

            objPropInfo = New LongValuePropertyInfo
            With objPropInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                CType(objPropInfo, LongValuePropertyInfo).MinValue = 0
                CType(objPropInfo, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .TypeRef = "CONCURRENCY_ID"
            End With

            'Add the property info
            objSchema.Add(objPropInfo)

            ' ExternalPayableAccount is a plain required string of up to 32 characters, not a code
            ' property. Unlike the five account properties below, it has no lookup parameters and
            ' no linked account info list.
            objPropertyInfo = New StringValuePropertyInfo
            With objPropertyInfo
                .Name = "ExternalPayableAccount"
                .ColumnName = "EXTERNAL_PAYABLE_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "External Payable Account"
                .Description = "This value property displays the external payable account."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 32
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Hidden
                .TypeRef = "ACCOUNT_NO"
            End With
            objSchema.Add(objPropertyInfo)

            ' CompanyNumber is a code property whose Type is the lookup class. Key part 3 is set
            ' through a ValuePropertyInfo cast. IsReadOnly.OnUpdate makes it read-only on update,
            ' so this key part stays fixed once the record exists. Both lookup parameters are
            ' flagged True.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "CompanyNumber"
                .ColumnName = "COMPANY_NUMBER"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(FGLCompanyLookupOrgSpecific)
                .Caption = "Company"
                .Description = "Company"
                CType(objCodeProperty, ValuePropertyInfo).KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("Org_Id", "Org_Id", True))
                .Parameters.Add(New CodeParameter("Org_Unit_ID", "Org_Unit_ID", True))
            End With
            objSchema.Add(objCodeProperty)

            ' The five account code properties share one pattern: Type AccountNumber, and two
            ' parameters flagged False that carry fixed codes for account_class_code and
            ' account_function_code. Two parameters flagged True follow, whose values match this
            ' schema's own column for that property and company_number. Only the fixed codes
            ' differ between the five properties.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "CurrencyCorrectionAccount"
                .ColumnName = "CURRENCY_CORR_ACCOUNT"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Currency Correction Account"
                .Description = "Currency Correction Account"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("account_class_code", "X", False))
                .Parameters.Add(New CodeParameter("account_function_code", "CURCONV", False))
                .Parameters.Add(New CodeParameter("account", "CURRENCY_CORR_ACCOUNT", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))

            End With
            objSchema.Add(objCodeProperty)

            ' Same pattern as CurrencyCorrectionAccount, with a two-code class value and its own
            ' function code.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "PayableAccount"
                .ColumnName = "PAYABLE_ACCOUNT"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Payable Account"
                .Description = "Payable Account"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("account_class_code", "L,R", False))
                .Parameters.Add(New CodeParameter("account_function_code", "AP", False))
                .Parameters.Add(New CodeParameter("account", "PAYABLE_ACCOUNT", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))

            End With
            objSchema.Add(objCodeProperty)

            ' Same account lookup pattern, keyed to the RCPT_TRANSFER_ACCOUNT column.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "ReceiptTransferAccount"
                .ColumnName = "RCPT_TRANSFER_ACCOUNT"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Receipt Transfer Account"
                .Description = "Receipt Transfer Account"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("account_class_code", "A,L", False))
                .Parameters.Add(New CodeParameter("account_function_code", "XFR", False))
                .Parameters.Add(New CodeParameter("account", "RCPT_TRANSFER_ACCOUNT", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))

            End With
            objSchema.Add(objCodeProperty)

            ' Same account lookup pattern, keyed to the UNAPPLIED_RECEIPT_ACCOUNT column.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "UnappliedReceiptAccount"
                .ColumnName = "UNAPPLIED_RECEIPT_ACCOUNT"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Unapplied Receipt Account"
                .Description = "Unapplied Receipt Account"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("account_class_code", "L", False))
                .Parameters.Add(New CodeParameter("account_function_code", "UNAPPL", False))
                .Parameters.Add(New CodeParameter("account", "UNAPPLIED_RECEIPT_ACCOUNT", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))

            End With
            objSchema.Add(objCodeProperty)

            ' Same account lookup pattern; its class code value lists three codes.
            objCodeProperty = New CodePropertyInfo
            With objCodeProperty
                .Name = "UnearnedIncomeAccount"
                .ColumnName = "UNEARNED_INCOME_ACCOUNT"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Unearned Income Account"
                .Description = "Unearned Income Account"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Hidden
                .Parameters.Add(New CodeParameter("account_class_code", "X,R,A", False))
                .Parameters.Add(New CodeParameter("account_function_code", "CRWO", False))
                .Parameters.Add(New CodeParameter("account", "UNEARNED_INCOME_ACCOUNT", True))
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))

            End With
            objSchema.Add(objCodeProperty)

            ' Each of the five account code properties gets a companion list property that points
            ' at IGLAccountMasters. MinOccurs 0 and MaxOccurs 1 allow zero or one linked master
            ' per account.
            objListProperty = New ListPropertyInfo

            With objListProperty
                .Name = "PayableAccountInfo"
                .Type = GetType(IGLAccountMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Payable Account Info"
                .Description = "This list property displays the payable account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The pairing matches OrganizationId to OrganizationId and the account column to
                ' Account, with propagation None. OrganizationUnitId and CompanyNumber take no
                ' part in this link.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("PayableAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany_Linked
                .AccessModifier = Enumerations.AccessModifiers.Hidden
            End With
            objSchema.Add(objListProperty)

            ' Companion list for CurrencyCorrectionAccount, built the same way as
            ' PayableAccountInfo.
            objListProperty = New ListPropertyInfo

            With objListProperty
                .Name = "CurrencyCorrectionAccountInfo"
                .Type = GetType(IGLAccountMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Currency Correction Account Info "
                .Description = "This list property displays the currency correction account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("CurrencyCorrectionAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany_Linked
                .AccessModifier = Enumerations.AccessModifiers.Hidden
            End With
            objSchema.Add(objListProperty)

            ' Companion list for ReceiptTransferAccount, built the same way.
            objListProperty = New ListPropertyInfo

            With objListProperty
                .Name = "ReceiptTransferAccountInfo"
                .Type = GetType(IGLAccountMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Receipt Transfer Account Info"
                .Description = "This list property displays the receipt transfer account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("ReceiptTransferAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany_Linked
                .AccessModifier = Enumerations.AccessModifiers.Hidden
            End With
            objSchema.Add(objListProperty)

            ' Companion list for UnappliedReceiptAccount, built the same way.
            objListProperty = New ListPropertyInfo

            With objListProperty
                .Name = "UnappliedReceiptAccountInfo"
                .Type = GetType(IGLAccountMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Unapplied Receipt Account Info "
                .Description = "This list property displays the unapplied receipt account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("UnappliedReceiptAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany_Linked
                .AccessModifier = Enumerations.AccessModifiers.Hidden
            End With
            objSchema.Add(objListProperty)

            ' Companion list for UnearnedIncomeAccount, the last of the five account links.
            objListProperty = New ListPropertyInfo

            With objListProperty
                .Name = "UnearnedIncomeAccountInfo"
                .Type = GetType(IGLAccountMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Unearned Income Account Info"
                .Description = "This list property displays the unearned income account information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IGLAccountMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("UnearnedIncomeAccount", "Account", True, Enumerations.ValuePropogationFlags.None))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany_Linked
                .AccessModifier = Enumerations.AccessModifiers.Hidden

            End With
            objSchema.Add(objListProperty)

        ' The schema is registered with the base Schemas only after every property info has been
        ' added, so it is handed over complete.
        Schemas.Add(objSchema)
    End Sub

#End Region

    ''' <summary>
    ''' Because this method is Shared, callers can ask for item property descriptors without any
    ''' collection instance. The answer comes from the concrete type that App maps to
    ''' IGLSystemAccount.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim objMethod As Reflection.MethodInfo
        Dim objType As Type = App.GetAPITypeForInterface(GetType(IGLSystemAccount))
        ' FlattenHierarchy lets the lookup also find a public static PropertyDescriptors method
        ' inherited from a base type. If several overloads carry that name, GetMethod throws
        ' AmbiguousMatchException.
        objMethod = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If objMethod Is Nothing Then
            ' When the item type declares no such method, component-model reflection over that
            ' type supplies the descriptors instead.
            Return ComponentModel.TypeDescriptor.GetProperties(objType)
        End If
        ' The method is static and parameterless, so Invoke gets Nothing for both the target and
        ' the arguments. Its result is cast back to PropertyDescriptorCollection.
        Return CType(objMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End Function

End Class
End Namespace
