' Defines a bindable, serializable collection of product related link objects built on
' BusinessObjectCollection and exposed through IProductRelatedLinks. InitializeClass fixes the
' collection's name and resolves its list and item types from the two interfaces, and
' InitializeSchema describes how each item property maps to a column of the PRODUCT_RELATED_LINK
' table. The typed indexer and the Add, AddNew, CreateNew and Remove members wrap the base
' collection so callers work with IProductRelatedLink instead of untyped business objects. Loading
' goes through the Fill overload, which builds filter criteria for both key columns before handing
' control to the base Fill. The shared PropertyDescriptors function supplies UI binding metadata
' by asking the resolved item type for its own descriptors.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace ProductInfo

    ''' <summary>
    ''' The attributes mark the class as serializable and as a bindable list with a description, so
    ''' designers and binding frameworks can treat it as a data source.
    ''' </summary>
    <Serializable()> _
   <Description("A collection of Product Related Link objects")> _
    <Bindable(True), ListBindable(True)> _
    Public Class ProductRelatedLinks
        Inherits BusinessObjectCollection
        Implements IProductRelatedLinks

#Region "CONSTRUCTOR SECTION"

        ''' <summary>
        ''' Constructor
        ''' </summary>
        Public Sub New()
            ' Parameterless form: all setup is left to the base constructor.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor of master Business Objects
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Constructor for a top-level collection scoped by organisation and organisation unit
            ' ids, which are passed unchanged to the base class.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for contained collection
        ''' </summary>
        ''' <param name="Name">Name of collection</param>
        ''' <param name="ParentObject">Parent Business Object</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' When a non-empty Name is passed here, InitializeClass keeps it instead of applying
            ' the default collection name.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization Constructor
        ''' </summary>
        ''' <param name="info">SerializationInfo</param>
        ''' <param name="context">StreamingContext</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This (SerializationInfo, StreamingContext) signature is the one .NET's ISerializable
            ' deserialization calls, and it goes with the Serializable attribute on the class;
            ' restoring state is left entirely to the base constructor.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "INITIALIZE SECTION"

        ''' <summary>
        ''' Initialize Class
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a name supplied through the
            ' contained-collection constructor survives initialization.
            If Name.Length = 0 Then Name = "ProductRelatedLinks"
            CALNENIXNamespace = NamespaceEnum.ProductInfo
            ' Each interface must be assigned before the App.GetAPITypeForInterface call that
            ' follows it, because that call takes the interface field as its argument.
            _ListInterface = GetType(IProductRelatedLinks)
            ' The concrete list type is whatever App.GetAPITypeForInterface returns for
            ' IProductRelatedLinks, so the collection is not tied to a class named in this file.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IProductRelatedLink)
            ' The item type is resolved the same way from IProductRelatedLink; CreateNew, AddNew
            ' and PropertyDescriptors all rely on items conforming to that interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "DEFAULT INDEXER"

        ''' <summary>
        ''' Default indexer in addition to ordinal base class indexer
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IProductRelatedLink
            Get
                ' Out-of-range indexes return Nothing rather than raising an error: with three
                ' items, indexes 0 to 2 are cast and returned, while -1 or 3 yield Nothing, so
                ' callers must test the result.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base ordinal indexer returns an untyped item, and the cast exposes it
                    ' through IProductRelatedLink.
                    Return CType(MyBase.Item(nIndex), IProductRelatedLink)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region "FILL SECTION"

        ''' <summary>
        ''' Fill Collection 
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductRelatedLinkId As Long, ByVal ProductId As Long)
            ' Reset runs before any criteria are added, so each call starts again from the
            ' filter's reset state instead of adding to criteria left by an earlier call.
            Me.Filter.Reset()
            ' Both ids are added to the filter as strings, so 42 becomes "42"; the filter names
            ' match the Name values of the two key properties defined in InitializeSchema.
            Me.Filter.Add("ProductRelatedLinkId", CStr(ProductRelatedLinkId))
            Me.Filter.Add("ProductId", CStr(ProductId))
            ' The parameterless base Fill runs only after both criteria are in place, which means
            ' the load is driven by the filter built just above.
            Fill()
        End Sub

#End Region

#Region "ADD SECTION"

        ''' <summary>
        ''' Add an Item based upon Interface to the collection
        ''' </summary>
        ''' <param name="Item">Item Interface</param>
        ''' <returns>Position in Bindinglist</returns>
        Public Function Add(ByVal Item As IProductRelatedLink) As Integer
            ' Only the interface-typed overload is exposed here; the item itself is handed to the
            ' base Add unchanged.
            MyBase.Add(Item)
            ' The return value is Count - 1 read after the base Add, which is the last index in
            ' the list; if Count is 5 after the call, 4 is returned.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Add a new Item to the collection
        ''' </summary>
        ''' <returns>New Item Interface</returns>
        Public Shadows Function AddNew() As IProductRelatedLink
            ' Shadows hides the base AddNew so callers get an IProductRelatedLink without casting;
            ' the base result is converted on return.
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Create New Item (does NOT add to collection)
        ''' </summary>
        ''' <returns>New Item Interface</returns>
        Public Shadows Function CreateNew() As IProductRelatedLink
            ' BaseCreateNew produces an item that this method does not insert into the collection,
            ' which is how CreateNew differs from AddNew.
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The new-object flag is set before the item is returned, so it is marked new from the
            ' moment the caller first sees it.
            oItem.IsNewObjectFlag = True
            ' The IBusinessObject reference is converted to IProductRelatedLink on return, so the
            ' object created by BaseCreateNew must implement that interface.
            Return oItem
        End Function

#End Region

#Region "REMOVE SECTION"

        ''' <summary>
        ''' Remove existing Item from collection
        ''' </summary>
        ''' <param name="Item">Item Interface</param>
        Public Sub Remove(ByVal Item As IProductRelatedLink)
            ' Typed wrapper for removal; the item is passed unchanged to the base Remove.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "SCHEMA SECTION"

        ''' <summary>
        ''' Initialize Business Object Schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Create Schema object
            Dim oSchema As ISchema = New Schema

            ' Initialize Schema Fields
            oSchema.Name = _ListInterface.FullName
            ' ItemCaption is the human-readable singular name of one item, and TableName ties the
            ' schema to the PRODUCT_RELATED_LINK table.
            oSchema.ItemCaption = "Product Related Link"
            oSchema.TableName = "PRODUCT_RELATED_LINK"
            ' UsePrimarySearchGroup is assigned the string "False" rather than a Boolean value.
            oSchema.UsePrimarySearchGroup = "False"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each property below follows the same pattern: a typed PropertyInfo maps a property
            ' Name to a ColumnName, sets captions and rules, and is then added to oSchema, so the
            ' order of Add calls is the order in which the properties are registered.
            Dim aProductRelatedLinkIdProperty As New LongValuePropertyInfo
            With aProductRelatedLinkIdProperty
                .Name = "ProductRelatedLinkId"
                .ColumnName = "PRODUCT_RELATED_LINK_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Related Link Id"
                .Description = "Product Related Link Id"
                .IsValueType = True
                ' The link id is the first key part, marked auto-numbered and, through
                ' IsNumberGeneratedUpfront, generated upfront.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(aProductRelatedLinkIdProperty)

            Dim aProductIdProperty As New LongValuePropertyInfo
            With aProductIdProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 2 together with ProductRelatedLinkId's KeyPosition 1 gives a
                ' two-column key, which is why the Fill overload filters on both ids.
                .KeyPosition = 2
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(aProductIdProperty)

            Dim aDisplayLabelProperty As New StringValuePropertyInfo
            With aDisplayLabelProperty
                .Name = "DisplayLabel"
                .ColumnName = "DISPLAY_LABEL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Display Label"
                .Description = "Display Label"
                .IsValueType = True
                .IsRequired = True
                ' String limits in this schema differ by property: DisplayLabel allows 50
                ' characters, Description 255, UrlPath 150, the audit user ids 20 and
                ' ConcurrencyId 9.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(aDisplayLabelProperty)

            Dim aDescriptionProperty As New StringValuePropertyInfo
            With aDescriptionProperty
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                ' Description is the only descriptive string here without IsRequired, so it may be
                ' left empty while DisplayLabel and UrlPath are required.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(aDescriptionProperty)

            Dim aUrlPathProperty As New StringValuePropertyInfo
            With aUrlPathProperty
                .Name = "UrlPath"
                .ColumnName = "URL_PATH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Url Path"
                .Description = "Url Path"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 150
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "URL"
            End With
            oSchema.Add(aUrlPathProperty)

            Dim aWebEnabledFlagProperty As New BooleanValuePropertyInfo
            With aWebEnabledFlagProperty
                .Name = "WebEnabledFlag"
                .ColumnName = "WEB_ENABLED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Web Enabled"
                .Description = "Web Enabled Falg indicatre if it is enabled for the web"
                .IsValueType = True
                ' WebEnabledFlag defaults to False, while ActiveFlag further down defaults to
                ' True.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(aWebEnabledFlagProperty)

            Dim aAddedByProperty As New StringValuePropertyInfo
            With aAddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' Capitalization All is applied to both user-id audit columns, AddedBy here and
                ' ChangedBy below.
                .Capitalization = CapitalizationRuleEnum.All
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(aAddedByProperty)

            Dim aAddedOnProperty As New DateValuePropertyInfo
            With aAddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Exposed
                ' The two audit dates use DateValuePropertyInfo with the TypeRef "datetime" and
                ' are not marked required, unlike AddedBy.
                .TypeRef = "datetime"
            End With
            oSchema.Add(aAddedOnProperty)

            Dim aChangedByProperty As New StringValuePropertyInfo
            With aChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.All
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(aChangedByProperty)

            Dim aChangedOnProperty As New DateValuePropertyInfo
            With aChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "datetime"
            End With
            oSchema.Add(aChangedOnProperty)

            Dim aConcurrencyIdProperty As New StringValuePropertyInfo
            With aConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is required and limited to 9 characters.
                .MaxLength = 9
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(aConcurrencyIdProperty)

            Dim aSortOrderProperty As New IntegerValuePropertyInfo
            With aSortOrderProperty
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sort Order"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(aSortOrderProperty)

            Dim aActiveFlagProperty As New BooleanValuePropertyInfo
            With aActiveFlagProperty
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Exposed
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(aActiveFlagProperty)

            ' Code properties hold AppCode values instead of raw column values, and their
            ' Parameters lists carry the values passed with each code property.
            Dim aUrlTypeProperty As New CodePropertyInfo
            With aUrlTypeProperty
                .Name = "UrlType"
                .ColumnName = "URL_TYPE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Url Type"
                .Description = "Url Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Exposed
                ' For both UrlType and PlacementCode, the Type parameter is passed with False as
                ' its third argument, while the Subsystem parameter is passed with True and the
                ' value "SUBSYSTEM", which is the ColumnName of the Subsystem property defined
                ' later in this method.
                .Parameters.Add(New CodeParameter("Type", "URL_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            oSchema.Add(aUrlTypeProperty)

            Dim aPlacementCodeProperty As New CodePropertyInfo
            With aPlacementCodeProperty
                .Name = "PlacementCode"
                .ColumnName = "PLACEMENT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Placement"
                .Description = "Placement"
                ' PlacementCode and Subsystem both set DatabaseFillPriority to 6, while UrlType
                ' leaves it unset.
                .DatabaseFillPriority = 6
                .IsRequired = True
                .AccessModifier = AccessModifiers.Exposed
                .Parameters.Add(New CodeParameter("Type", "PLACEMENT", False))
                .Parameters.Add(New CodeParameter("Subsystem", "SUBSYSTEM", True))
            End With
            oSchema.Add(aPlacementCodeProperty)

            Dim aSubsystemProperty As New CodePropertyInfo
            With aSubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' Subsystem is typed as AppSubsystem rather than AppCode, and its single parameter
                ' is PRODUCT_FLAG with the value "Y".
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = ""
                .DatabaseFillPriority = 6
                .IsRequired = True
                ' Subsystem is read-only on update, so it can be set when a link is created but
                ' not changed afterwards; it is also the one property here offered for advanced
                ' search.
                .IsReadOnly.OnUpdate = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Exposed
                .Parameters.Add(New CodeParameter("PRODUCT_FLAG", "Y", False))
            End With
            oSchema.Add(aSubsystemProperty)

            ' Add Schema to SchemaList
            Schemas.Add(oSchema)
        End Sub

#End Region

#Region "PROPERTY DESCRITPOR SECTION"

        ''' <summary>
        ''' Collection of Property Type Descriptors, used for User Interface Binding
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection</returns>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The item type is resolved at call time through App.GetAPITypeForInterface, because
            ' this shared function cannot use the instance fields set in InitializeClass.
            Dim aType = App.GetAPITypeForInterface(GetType(IProductRelatedLink))
            ' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors method
            ' that the item type inherits rather than declares; by standard reflection rules,
            ' several public static overloads with that name would cause an
            ' AmbiguousMatchException here.
            Dim oMethodInfo = aType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If oMethodInfo Is Nothing Then
                ' When the item type has no such method, the descriptors come from
                ' TypeDescriptor.GetProperties for that type.
                Return TypeDescriptor.GetProperties(aType)
            Else
                ' The found method is invoked with no target and no arguments, as suits a
                ' parameterless shared method, and its result is cast to a
                ' PropertyDescriptorCollection.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
