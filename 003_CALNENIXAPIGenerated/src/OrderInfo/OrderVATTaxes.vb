' Provides a typed collection of order VAT tax records on top of BusinessObjectCollection, mapping
' each item to a row of the ORD_VAT_TAX table. InitializeClass names the collection and resolves
' the concrete list and item types from their API interfaces at runtime. InitializeSchema then
' builds the one schema added to Schemas; it reads _ListInterface, so it depends on
' InitializeClass having run first. The typed members (Item, Fill, Add, AddNew, CreateNew, Remove)
' only cast between the API interfaces and IBusinessObject and delegate the real work to the base
' class.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo
  <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of OrderVATTax objects.")> _
  Public Class OrderVATTaxes
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderVATTaxes

#Region "Constructors"
    ''' <summary>
    ''' Parameterless constructor; it adds nothing beyond the base class default construction.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Scopes the collection to an organization and org unit by handing both identifiers straight
    ''' to the base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates a named collection owned by a parent business object. A non-empty Name given here
    ''' survives InitializeClass, which only assigns a default when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Uses the constructor signature that .NET deserialization calls for ISerializable types. It
    ''' forwards to the base so the base restores its own state, which the Serializable attribute on
    ''' the class relies on.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Initializes the BusinessObjectCollection object.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' The default applies only when no name was supplied, so a collection created with
      ' New("Taxes", parent) keeps "Taxes".
      If Me.Name.Length = 0 Then Me.Name = "OrderVATTaxes"
      Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
      ' The collection and item interfaces are fixed here, but the concrete classes come from
      ' App.GetAPITypeForInterface. Changing which class implements IOrderVATTax therefore needs
      ' no edit to this file.
      Me._ListInterface = GetType(API.OrderInfo.IOrderVATTaxes)
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.OrderInfo.IOrderVATTax)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Retrieves the requested item from the collection.
    ''' </summary>
    ''' <param name="nIndex">Index of the item to retrieve.</param>
    ''' <value>Gets reference to item at the index.</value>
    ''' <remarks>Using default the item allows references directly to the child Items object.
    ''' <code>
    ''' Dim AnItem As MyOrderVATTax = MyOrderVATTaxes(5)
    ''' </code>
    ''' </remarks>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As API.OrderInfo.IOrderVATTax Implements API.OrderInfo.IOrderVATTaxes.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing, so callers must check the
        ' result. With 3 items, indexes 0 to 2 return items, while -1 or 3 return Nothing. VB's
        ' And evaluates both comparisons, which is harmless here.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The base indexer returns the untyped item, so it is cast to the item interface the
          ' caller expects.
          Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderVATTax)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fills the collection object with data obtained from the repository.
    ''' </summary>
    ''' <param name="OrderVATTaxId">Long value parameter. The criterion value by which to return the collection of items.</param>
    ''' <remarks>Clears any existing data and then returns the entire collection where the value property matches the selection
    ''' value.</remarks>
    Public Overridable Overloads Sub Fill(OrderVATTaxId As Long) Implements API.OrderInfo.IOrderVATTaxes.Fill
      ' Clearing the filter first discards any criteria from earlier fills, so only the id
      ' criterion below applies.
      Me.Filter.Reset()
      ' Filter values are strings, so the id is converted. For example, 42 becomes "42" against
      ' the OrderVATTaxId property.
      Me.Filter.Add("OrderVATTaxId", CStr(OrderVATTaxId))
      ' The parameterless base Fill runs the query using the Filter just built.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds an item to the collection.
    ''' </summary>
    ''' <param name="Item">Object to be added.</param>
    ''' <returns>Integer indicating the index of the item in the collection.</returns>
    ''' <remarks>Adds the Item to the collection.</remarks>
    Public Overloads Function Add(Item As API.OrderInfo.IOrderVATTax) As Integer Implements API.OrderInfo.IOrderVATTaxes.Add
      ' The returned index is worked out as Count - 1, which assumes the base Add appends at the
      ' end. A collection of 2 items returns 2 after this call.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new item to the collection.
    ''' </summary>
    ''' <returns>Returns new object from the InnerList.AddNew method.</returns>
    ''' <remarks>Used mainly for data binding.  It will also fire the AddingNew and
    ''' AddedNew events.  The New Object will appear as dirty.</remarks>
    Public Shadows Function AddNew() As API.OrderInfo.IOrderVATTax Implements API.OrderInfo.IOrderVATTaxes.AddNew
      ' Shadows the base AddNew only to narrow its return type to the VAT tax item interface.
      Return CType(MyBase.AddNew(), API.OrderInfo.IOrderVATTax)
    End Function

    ''' <summary>
    ''' Creates a new object and adds it to the collection.
    ''' </summary>
    ''' <returns>Returns reference to created item.</returns>
    ''' <remarks>Does not mark objects as dirty.</remarks>
    Public Shadows Function CreateNew() As API.OrderInfo.IOrderVATTax Implements API.OrderInfo.IOrderVATTaxes.CreateNew
      Dim obj As IBusinessObject
      ' BaseCreateNew supplies the new object; this method then sets the new-object flag itself
      ' rather than going through AddNew.
      obj = MyBase.BaseCreateNew()
      ' Setting IsNewObjectFlag directly lets the item be recognized as new even though, per the
      ' remark, it is not marked dirty.
      obj.IsNewObjectFlag = True
      Return CType(obj, API.OrderInfo.IOrderVATTax)
    End Function

    ''' <summary>
    ''' Removes a business object from the collection.
    ''' </summary>
    ''' <param name="Item">Business Object to remove.</param>
    Public Overloads Sub Remove(Item As API.OrderInfo.IOrderVATTax) Implements API.OrderInfo.IOrderVATTaxes.Remove
      ' Casts back to IBusinessObject so the base Remove can find the same instance it stored.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' This function is the main descriptor/dictionary function.  It returns a schema
    ''' clone for the type it is called on.
    ''' </summary>
    ''' <remarks>
    ''' Schema info included:
    ''' <example>Schema</example>
    ''' </remarks>
    Protected Overrides Sub InitializeSchema()

      'create a new schema object for each item in the collection
      Dim newSchema As ISchema = New Schema
      ' The schema is keyed by the full name of the list interface set in InitializeClass; without
      ' that call this line would fail.
      newSchema.Name = _ListInterface.FullName
      newSchema.ItemCaption = "Order VAT Tax"
      ' Column-backed properties below map to columns of this table through their ColumnName
      ' values.
      newSchema.TableName = "ORD_VAT_TAX"
      newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'Create OrderVATTax Id property
      Dim OrderVATTaxIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo
      ' Defines the primary key. KeyPosition 1 makes it the first key column, and it is
      ' auto-numbered within 0 to 999999999999.
      With OrderVATTaxIdProperty
        .Name = "OrderVATTaxId"
        .ColumnName = "ORD_VAT_TAX_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "VAT ID"
        .Description = "This value property displays the VAT ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      newSchema.Add(OrderVATTaxIdProperty)

      'Create Organization Id property as string
      Dim OrganizationProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      ' The organization code is at most 8 characters and is uppercased. Like the org unit below,
      ' it can be set when a record is created but not changed on update.
      With OrganizationProperty
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' IsReadOnly is set only for updates, so the value stays writable for a new record.
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UPPERCASE
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      newSchema.Add(OrganizationProperty)

      'Create Org Unit Id property as string
      Dim OrgUnitIdProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
      With OrgUnitIdProperty
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UPPERCASE
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      newSchema.Add(OrgUnitIdProperty)

      'Create EffectiveBeginDate property
      Dim EffectiveBeginDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      ' The default is the date part of App.ServerDateTime, so a server time of 14:35 yields
      ' midnight of that day. It is captured once when this schema is built, not each time a
      ' record is created.
      With EffectiveBeginDateProperty
        .Name = "EffectiveBeginDate"
        .ColumnName = "EFFECTIVE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Begin Date"
        .Description = "This value property displays the effective begin date."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(EffectiveBeginDateProperty)

      'Create EffectiveEndDate property
      Dim EffectiveEndDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      ' Unlike the begin date, the end date is not required and has no default, so a record may
      ' have no end date.
      With EffectiveEndDateProperty
        .Name = "EffectiveEndDate"
        .ColumnName = "EFFECTIVE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "End Date"
        .Description = "This value property displays the effective end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(EffectiveEndDateProperty)

      'Create VAT Pct property
      Dim VATPctProperty As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
      ' The percentage must lie between 0 and 100 inclusive, so the value is in percentage points
      ' rather than a fraction.
      With VATPctProperty
        .Name = "VATPct"
        .ColumnName = "VAT_PCT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "VAT Percent"
        .Description = "This value property displays the VAT percent."
        .IsValueType = True
        .IsRequired = True
        .MinValue = CType(0, Decimal)
        .MaxValue = CType(100, Decimal)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "PERCENTAGE"
      End With
      newSchema.Add(VATPctProperty)

      'Create AddedBy property as string
      Dim AddedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
      ' AddedBy is required, while the matching ChangedBy below is optional because a record that
      ' was never modified has none. Both allow 20 characters and are uppercased.
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPERCASE
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(AddedByProperty)

      'Create AddedOn property as Datetime
      Dim AddedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      ' AddedOn has no default or required flag in this schema, unlike EffectiveBeginDate.
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(AddedOnProperty)

      'Create ChangedBy property as string
      Dim ChangedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UPPERCASE
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(ChangedByProperty)

      'Create ChangedOn property as Datetime
      Dim ChangedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(ChangedOnProperty)

      'Create ConcurrencyId property
      Dim ConcurrencyIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo
      ' The concurrency id shares the key's range of 0 to 999999999999 but is neither required nor
      ' auto-numbered.
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      newSchema.Add(ConcurrencyIdProperty)

      'Create Liability Account property
      Dim LiabilityAccountProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      ' The liability account allows 32 characters and, unlike the id and user fields, has no
      ' capitalization rule, so its casing is kept as entered.
      With LiabilityAccountProperty
        .Name = "LiabilityAccount"
        .ColumnName = "LIABILITY_ACCOUNT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Liability Account"
        .Description = "This value property displays the liability account."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 32
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ACCOUNT_NO"
      End With
      newSchema.Add(LiabilityAccountProperty)

      'App code VATCategoryCode property
      Dim VATCategoryCodeProperty As CodePropertyInfo = New CodePropertyInfo
      ' A code property whose values come from the AppCode lookup. It is required, fixed after
      ' creation, offered in advanced search and loaded at FillPriority4.
      With VATCategoryCodeProperty
        .Name = "VATCategoryCode"
        .ColumnName = "VAT_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "VAT Category"
        .Description = "This code property displays the VAT Category code."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
        ' The two lookup parameters are fixed literals, so only codes under subsystem ORD and type
        ' VAT_CATEGORY apply.
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "VAT_CATEGORY", False))
      End With
      newSchema.Add(VATCategoryCodeProperty)

      'country code
      Dim CountryCodeProperty As CodePropertyInfo = New CodePropertyInfo
      ' The country code uses the CountryCode lookup with no parameters. It is required and cannot
      ' change on update.
      With CountryCodeProperty
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CountryCode)
        .Caption = "Country"
        .Description = "This code property displays the Country code."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.Public
      End With
      newSchema.Add(CountryCodeProperty)

      'company code
      Dim CompanyNumberProperty As CodePropertyInfo = New CodePropertyInfo
      ' The company number uses the FGLCompanyLookup type with an ORG_ID parameter. Its third
      ' argument is True, whereas the VAT category parameters pass False.
      With CompanyNumberProperty
        .Name = "CompanyNumber"
        .ColumnName = "COMPANY_NUMBER"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(FGLCompanyLookup)
        .Caption = "Company"
        .Description = "This code property displays the Company Number."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      newSchema.Add(CompanyNumberProperty)

      'Create description property as string
      Dim LiabilityAccountDescriptionProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
      ' No ColumnName is set, so this property has no column in ORD_VAT_TAX, in line with its
      ' description as transient.
      With LiabilityAccountDescriptionProperty
        .Name = "LiabilityAccountDescription"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Liability Account Description"
        .Description = "This transient property displays the liability account description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      newSchema.Add(LiabilityAccountDescriptionProperty)

      'Create LatestOrderDate property
      Dim LatestOrderDateProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      ' Like the liability account description, this property has no ColumnName and is not
      ' required.
      With LatestOrderDateProperty
        .Name = "LatestOrderDate"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Latest Order Date"
        .Description = "This transient property displays the Latest Order Date for this VAT Tax."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      newSchema.Add(LatestOrderDateProperty)

      'Add schema to schema collection
      Me.Schemas.Add(newSchema)

    End Sub

    ''' <summary>
    ''' Returns the property descriptors for the item type. It resolves the concrete item class
    ''' through App at call time and does not use any collection instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim oType As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderVATTax))
      ' FlattenHierarchy lets GetMethod find a public shared PropertyDescriptors declared on a
      ' base class of the item type, not only on the type itself.
      Dim m As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the item type has no such method, the standard TypeDescriptor reflection over the
      ' type's properties is used instead.
      If m Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' The method is shared, so it is invoked with no target, and it receives no arguments. The
        ' method found must therefore take no parameters and return a
        ' PropertyDescriptorCollection, or the cast fails.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
  End Class

End Namespace
