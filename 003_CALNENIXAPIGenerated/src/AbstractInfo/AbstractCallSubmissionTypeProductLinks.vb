' Defines a typed collection of product links, where each link ties an abstract call code and a
' submission type to a product, on top of the generic business-object collection base.
' InitializeClass records the collection name, its namespace and the list and item interfaces, and
' resolves the concrete types for those interfaces through [Global].App. InitializeSchema
' describes the backing table, its columns and key, a zero-or-one relationship to the product, and
' two unique constraints, then registers that description in Schemas. The typed members wrap the
' matching base members so that callers work with the link interface rather than with plain
' business objects. Fill by id clears the shared Filter and adds a single id criterion before it
' hands off to the inherited parameterless Fill.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace AbstractInfo
  '''<summary>
  ''' A collection of Abstract Call Submission Type Product Link objects
  '''</summary>
  <Serializable(), Description("A collection of Abstract Call Submission Type Product Link objects"), Bindable(True), ListBindable(True)> _
  Public Class AbstractCallSubmissionTypeProductLinks
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks

#Region " Constructors "

    ''' <summary>
    ''' Parameterless constructor that leaves all setup to the base.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit ids to the base constructor unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a given name and parent object, and forwards both to the base.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization constructor for the Serializable attribute; the runtime calls it when it
      ' rebuilds an instance, so its signature must stay as it is.
      MyBase.new(info, context)
    End Sub

    ''' <exclude />
    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept, and only an empty name gets the default. Name must not
      ' be Nothing at this point, because reading Length on Nothing throws.
      If Name.Length = 0 Then Name = "AbstractCallSubmissionTypeProductLinks"
      CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
      ' The interface fields are set before the lookups below because each concrete type is
      ' resolved from the interface assigned just above it.
      _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks)
      ' GetAPITypeForInterface maps an interface to the concrete API type that implements it; the
      ' same lookup is used for the item type and in PropertyDescriptors.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    ''' <exclude />
    ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.Item
      Get
        ' An index out of range returns Nothing instead of raising an error. With three items,
        ' indexes 0 to 2 return items, while -1 or 3 return Nothing. And evaluates both
        ' comparisons, which is harmless here because neither has side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The base item is returned as the link interface, so every stored item must implement
          ' that interface.
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

#Region " Fill "

    ''' <exclude />
    Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeProductLinkId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.Fill
      ' Clearing the filter first stops criteria left over from an earlier load from narrowing
      ' this one.
      Filter.Reset()
      ' The id goes into the filter as text, so 42 becomes "42".
      Filter.Add("AbstractCallSubmissionTypeProductLinkId", CStr(AbstractCallSubmissionTypeProductLinkId))
      ' The inherited parameterless Fill does the load, and this overload only prepares Filter for
      ' it.
      Fill()
    End Sub

#End Region

#Region " Add "

    ''' <exclude />
    Public Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.Add
      ' The index returned is Count - 1 taken after the add, which is the last position. A
      ' collection holding 2 items reports index 2 for the new one.
      MyBase.Add(Item)
      Return Count - 1
    End Function

#End Region

#Region " AddNew "

    ''' <exclude />
    Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.AddNew
      ' Shadows hides the base AddNew so that this collection can return the link interface. The
      ' base result is converted on return.
      Return MyBase.AddNew
    End Function

#End Region

#Region " CreateNew "

    ''' <exclude />
    Public Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.CreateNew
      ' The new object is held as the general IBusinessObject so that IsNewObjectFlag can be set
      ' on it, and it is converted to the link interface when it is returned.
      Dim oAbstractCallSubmissionTypeProductLink As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
      ' Callers receive the object already marked as new.
      oAbstractCallSubmissionTypeProductLink.IsNewObjectFlag = True
      Return oAbstractCallSubmissionTypeProductLink
    End Function

#End Region

#Region " Remove "

    ''' <exclude />
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLinks.Remove
      ' Forwards to the base Remove and adds only the typed parameter.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema "

    ''' <exclude />
    Protected Overrides Sub InitializeSchema()
      ' Several of these variables are reused for more than one column. Each one is reassigned
      ' with New before its With block, so every schema Add gets its own property info object.
      Dim oSchema As CALNENIX.API.Core.ISchema
      Dim oValuePropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oLongValuePropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
      Dim oValuePropertyInfo17 As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oValuePropertyInfo18 As CALNENIX.API.Core.DateValuePropertyInfo
      Dim oValuePropertyInfo15 As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oValuePropertyInfo16 As CALNENIX.API.Core.DateValuePropertyInfo
      Dim oLongValuePropertyInfo2 As CALNENIX.API.Core.LongValuePropertyInfo
      Dim oValuePropertyInfo10 As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oValuePropertyInfo11 As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim oValuePropertyInfo13 As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oValuePropertyInfo14 As CALNENIX.API.Core.StringValuePropertyInfo
      Dim oIntegerValuePropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo

      ' The schema is named after the list interface, so _ListInterface must already be set by
      ' InitializeClass when this runs.
      oSchema = New CALNENIX.API.Core.Schema
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Abstract Call Submission Type Product Link"
      oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_PRODUCT_LINK"
      oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
      ' The primary key is key position 1, auto-numbered with the number generated upfront,
      ' required, and read-only on update only. Its range is 0 to 999999999999, and ProductId and
      ' ConcurrencyId share that range.
      oLongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
      With oLongValuePropertyInfo
        .Name = "AbstractCallSubmissionTypeProductLinkId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_PRODUCT_LINK_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Abstract Call Submission Type Product Link Id"
        .Description = "This value property displays the system generated Abstract Call Submission Type Product Link ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oLongValuePropertyInfo)
      ' OrganizationId is read-only on both insert and update, stored uppercase and limited to 8
      ' characters.
      oValuePropertyInfo17 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo17
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the Organization ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "ORG"
      End With
      oSchema.Add(oValuePropertyInfo17)
      ' The same variable gets a fresh object here for OrganizationUnitId, which has the same
      ' rules as OrganizationId.
      oValuePropertyInfo17 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo17
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit ID."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "ORG"
      End With
      oSchema.Add(oValuePropertyInfo17)
      ' AbstractCallCode and SubmissionTypeCode are read-only on insert and on update, and both
      ' appear in the two unique constraints further down.
      oValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo
        .Name = "AbstractCallCode"
        .ColumnName = "ABS_CALL_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Abstract Call Code"
        .Description = "This value property identifies the call for papers or call for participation related to the call submission type to which" & _
          " the product is being linked."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oValuePropertyInfo)
      oValuePropertyInfo13 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo13
        .Name = "SubmissionTypeCode"
        .ColumnName = "SUBMISSION_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Submission Type Code"
        .Description = "This value property identifies the call submission type to which the product is being linked."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oValuePropertyInfo13)
      ' Unlike the call and submission codes, ProductId is required but not marked read-only. It
      ' is also the product-specific key of the ProductInfo relationship.
      oLongValuePropertyInfo2 = New CALNENIX.API.Core.LongValuePropertyInfo
      With oLongValuePropertyInfo2
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Product Id"
        .Description = "This value property identifies the unique system identifier of the product.  "
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oLongValuePropertyInfo2)
      ' ParentProduct and ProductCode are required and editable text of up to 24 characters, the
      ' same length as the code columns.
      oValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo
        .Name = "ParentProduct"
        .ColumnName = "PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Parent Product"
        .Description = "This value property identifies the parent product of the product linked to the call submission type."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oValuePropertyInfo)
      oValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Product Code"
        .Description = "This value property displays the product code of the product linked to the call submission type.  "
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oValuePropertyInfo)
      ' Subsystem holds at most 4 characters and is stored uppercase.
      oValuePropertyInfo14 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo14
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Subsystem"
        .Description = "The value property displays the subsystem of the product linked to the call submission type.  "
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 4
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      oSchema.Add(oValuePropertyInfo14)
      ' AutoDefaultToSubmissionFlag, IncludeSubproductsFlag and CopyToNewCallSubmissionTypeFlag
      ' are not required and all default to False.
      oValuePropertyInfo10 = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oValuePropertyInfo10
        .Name = "AutoDefaultToSubmissionFlag"
        .ColumnName = "AUTO_DEFAULT_TO_SUBMISSION_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Auto Default To Submission Flag"
        .Description = "When this flag is set to ï¿½Yï¿½, the product will automatically be assigned to each submission.  "
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oValuePropertyInfo10)
      ' PrioritySequence accepts 0 to 99 and defaults to 0. Together with the second unique
      ' constraint, this lets a single organization, unit, call code and submission type hold at
      ' most 100 links. Each new link also needs a distinct value, because the default of 0 can be
      ' used only once per group.
      oIntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
      With oIntegerValuePropertyInfo
        .Name = "PrioritySequence"
        .ColumnName = "PRIORITY_SEQ"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Priority Sequence"
        .Description = "This value property identifies the order in which the product links will be displayed.  "
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 99
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "PRIORITY_SEQUENCE"
      End With
      oSchema.Add(oIntegerValuePropertyInfo)
      oValuePropertyInfo11 = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oValuePropertyInfo11
        .Name = "IncludeSubproductsFlag"
        .ColumnName = "INCLUDE_SUBPRODUCTS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Include Subproducts Flag"
        .Description = "This value property identifies whether authors are able to select sessions that they wish their submissions to be considered f" & _
          "or in submission product links."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oValuePropertyInfo11)
      ' oValuePropertyInfo10 gets a new object here, so the earlier AutoDefaultToSubmissionFlag
      ' entry is left unchanged.
      oValuePropertyInfo10 = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With oValuePropertyInfo10
        .Name = "CopyToNewCallSubmissionTypeFlag"
        .ColumnName = "COPY_TO_NEW_CALL_SUBMISSION_TYPE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Copy To New Call Submission Type Flag"
        .Description = "This value property identifies whether or not the linked products from one submission type will be copied to the new submis" & _
          "sion type."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oValuePropertyInfo10)
      ' Of the audit columns, AddedOn and AddedBy are required, while ChangedOn and ChangedBy may
      ' be empty.
      oValuePropertyInfo18 = New CALNENIX.API.Core.DateValuePropertyInfo
      With oValuePropertyInfo18
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the new record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      oSchema.Add(oValuePropertyInfo18)
      ' AddedBy and ChangedBy follow the same rules: at most 20 characters, stored uppercase.
      oValuePropertyInfo17 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo17
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "This value property displays the user ID of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oValuePropertyInfo17)
      oValuePropertyInfo16 = New CALNENIX.API.Core.DateValuePropertyInfo
      With oValuePropertyInfo16
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      oSchema.Add(oValuePropertyInfo16)
      oValuePropertyInfo15 = New CALNENIX.API.Core.StringValuePropertyInfo
      With oValuePropertyInfo15
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Changed By"
        .Description = "This value property displays the user ID of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oValuePropertyInfo15)
      ' ConcurrencyId is required and reuses the key variable with a new object, so the key entry
      ' that was already added stays as it is.
      oLongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
      With oLongValuePropertyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Shared
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oLongValuePropertyInfo)
      Dim oListPropertyInfo As CALNENIX.API.Core.ListPropertyInfo

      ' ProductInfo relates each link to the products collection through OrganizationId,
      ' OrganizationUnitId and ProductId pairs. MinOccurs 0 and MaxOccurs 1 allow no product or
      ' one product per link, and no values are propagated across the pairs.
      oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
      With oListPropertyInfo
        .Name = "ProductInfo"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays information about the linked product."
        .IsValueType = False
        With .Relationship
          .TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
          .MinOccurs = 0
          .MaxOccurs = 1
          .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
          .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
          .Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.None))
          .RelationshipType = Enumerations.RelationshipTypeEnum.OneToOneExtended
        End With
        .AccessModifier = Enumerations.AccessModifiers.Shared
      End With
      oSchema.Add(oListPropertyInfo)
      ' The first unique constraint allows a product to be linked only once for a given
      ' organization, unit, call code and submission type.
      oSchema.UniqueConstraints.Add(New CALNENIX.API.Core.PropertyInfoList)
      ' Count - 1 addresses the constraint list that was just added, whatever constraints came
      ' before it.
      With oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
        ' oSchema.Item looks properties up by name, so every property named in a constraint must
        ' already have been added to the schema above.
        .Add(oSchema.Item("OrganizationId"))
        .Add(oSchema.Item("OrganizationUnitId"))
        .Add(oSchema.Item("AbstractCallCode"))
        .Add(oSchema.Item("SubmissionTypeCode"))
        .Add(oSchema.Item("ProductId"))
      End With
      ' The second constraint has the same first four columns but ends with PrioritySequence in
      ' place of ProductId, which makes the display order unique within each group.
      oSchema.UniqueConstraints.Add(New CALNENIX.API.Core.PropertyInfoList)
      With oSchema.UniqueConstraints(oSchema.UniqueConstraints.Count - 1)
        .Add(oSchema.Item("OrganizationId"))
        .Add(oSchema.Item("OrganizationUnitId"))
        .Add(oSchema.Item("AbstractCallCode"))
        .Add(oSchema.Item("SubmissionTypeCode"))
        .Add(oSchema.Item("PrioritySequence"))
      End With
      ' The schema takes effect for the collection only once it is added to Schemas.
      Schemas.Add(oSchema)
    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <exclude />
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' A shared helper, so it can be called without a collection instance.
      Dim FullyQualifiedTypeName As Type
      Dim PropDescsMethod As Reflection.MethodInfo

      ' Resolves the concrete item type, the same way InitializeClass resolves _ItemType.
      FullyQualifiedTypeName = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeProductLink))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method even when
      ' a base class of the item type declares it.
      PropDescsMethod = FullyQualifiedTypeName.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If PropDescsMethod Is Nothing Then
        ' If no such method exists, the descriptors come from standard TypeDescriptor reflection
        ' over the item type.
        Return TypeDescriptor.GetProperties(FullyQualifiedTypeName)
      Else
        ' The method is static, so Invoke gets Nothing as its target and no arguments. Its result
        ' is returned as the descriptor collection.
        Return PropDescsMethod.Invoke(Nothing, Nothing)
      End If
    End Function

#End Region

  End Class
End Namespace
