' Holds a typed, bindable collection of fund raising event default map business objects on top of
' BusinessObjectCollection. InitializeClass names the collection and uses
' App.GetAPITypeForInterface to turn the list and item interfaces into concrete types.
' InitializeSchema reads the list interface stored by InitializeClass and describes the
' FND_EVENT_DEFAULT_MAP table: its columns, code lookups and one product reference. Item, Add,
' AddNew, CreateNew and Remove wrap base members and cast to IFundRaisingEventDefaultMap. Fill
' replaces the base filter with a single map id before loading. The shared PropertyDescriptors
' gives binding code the item type's descriptors without needing an instance.
Imports System.ComponentModel
Imports System.Reflection

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' The attributes mark the collection as serializable and expose it to designers and data
    ''' binding as a bindable list. The serialization constructor below goes with the Serializable
    ''' attribute.
    ''' </summary>
    <Serializable(),
    ListBindable(True),
    Description("A collection of Fund Raising Event Default Map objects"),
    Bindable(True)>
    Public Class FundRaisingEventDefaultMaps
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventDefaultMaps


#Region " Constructors/Initializers "

        ''' <summary>
        ''' Adds nothing to base construction, so any defaults come from the base class and the
        ''' initialize overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit by passing both ids
        ''' straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the collection as a named child of another business object. A name given here is
        ''' kept by InitializeClass, because it only fills Name when the name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Standard runtime serialization constructor. The base class restores the stored state
        ''' from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity and type mapping that the rest of the class reads. InitializeSchema
        ''' needs _ListInterface, and PropertyDescriptors uses the same App mapping as _ItemType.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Fills in a default name only when none was supplied, so an existing non-empty name
            ' is never overwritten.
            If Name.Length = 0 Then
                Name = "FundRaisingEventDefaultMaps"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(IFundRaisingEventDefaultMaps)
            ' The list type is resolved at run time from the interface rather than fixed to this
            ' class, so the concrete type comes from whatever App maps the interface to.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingEventDefaultMap)
            ' The item type is resolved the same way. Objects typed through the item interface are
            ' cast to IFundRaisingEventDefaultMap by the members below.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

        ''' <summary>
        ''' Shadows the base indexer so it returns the typed interface. An out-of-range index gives
        ''' Nothing instead of an exception. For example, with 3 items, indexes 0 to 2 return
        ''' objects, while -1 or 3 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMap
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMap)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the single map with the given id. The filter is reset first so that criteria from
        ''' an earlier Fill or caller do not combine with the id condition.
        ''' </summary>
        Public Overridable Shadows Sub Fill(ByVal FundRaisingEventDefaultMapId As Long)

            Filter.Reset()
            ' The filter takes string values, so the id is converted with CStr. For example, 42
            ' becomes "42" under the property name FundRaisingEventDefaultMapId.
            Filter.Add("FundRaisingEventDefaultMapId", CStr(FundRaisingEventDefaultMapId))

            MyBase.Fill()

        End Sub

        ''' <summary>
        ''' Returns the new item's index, computed as Count - 1 after the base add. For example,
        ''' adding to a collection of 4 items returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As IFundRaisingEventDefaultMap) As Integer

            MyBase.Add(Item)
            Return (Count - 1)

        End Function

        ''' <summary>
        ''' Overloads the base AddNew only to cast its result to the item interface. Creating the
        ''' object and any adding are left to the base.
        ''' </summary>
        Public Overloads Function AddNew() As IFundRaisingEventDefaultMap

            Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMap)

        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself
        ''' before returning the typed object.
        ''' </summary>
        Public Function CreateNew() As IFundRaisingEventDefaultMap

            Dim obj As IBusinessObject = Me.BaseCreateNew

            ' Marking the object as new here is what distinguishes it from a loaded record for the
            ' code that later reads the flag.
            obj.IsNewObjectFlag = True

            Return DirectCast(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMap)

        End Function

        ''' <summary>
        ''' Shadows the base Remove to accept the typed interface. The object is passed unchanged to
        ''' the base.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IFundRaisingEventDefaultMap)

            MyBase.Remove(Item)

        End Sub

        ''' <summary>
        ''' Builds one schema that maps each API property name to a column of FND_EVENT_DEFAULT_MAP,
        ''' or, for DefaultProduct, to a relationship. Every property info is added to
        ''' PropertyInfoList in the order written, and the finished schema goes into Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema = New Schema

            ' The schema is keyed by the list interface's full name. This needs _ListInterface,
            ' which InitializeClass sets, to be assigned before this runs.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Fund Raising Event Default Map"
            schema.TableName = "FND_EVENT_DEFAULT_MAP"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' The primary key, the only property with a KeyPosition. It is auto-numbered with the
            ' number generated up front, required, and limited to 0 through 999999999999, which is
            ' twelve nines.
            Dim fundRaisingEventDefaultMapIdpi As New LongValuePropertyInfo
            With fundRaisingEventDefaultMapIdpi
                .Name = "FundRaisingEventDefaultMapId"
                .ColumnName = "FND_EVENT_DEFAULT_MAP_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Fund Raising Event Default Map Id"
                .Description = "Fund Raising Event Default Map Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
            End With
            schema.PropertyInfoList.Add(fundRaisingEventDefaultMapIdpi)

            ' Organization and unit ids are required, upper-cased and at most 8 characters. They
            ' use the same ORG type reference as the values the org-scoped constructor receives.
            Dim organizationIdpi As New StringValuePropertyInfo
            With organizationIdpi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.PropertyInfoList.Add(organizationIdpi)

            Dim organizationUnitIdpi As New StringValuePropertyInfo
            With organizationUnitIdpi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            schema.PropertyInfoList.Add(organizationUnitIdpi)

            ' Not required, unlike most data properties here, and allowed up to 8000 characters
            ' with a plain varchar type reference.
            Dim primarySearchGrouppi As New StringValuePropertyInfo
            With primarySearchGrouppi
                .Name = "PrimarySearchGroup"
                .ColumnName = "PRIMARY_SEARCH_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Group"
                .Description = "Primary Search Group"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            schema.PropertyInfoList.Add(primarySearchGrouppi)

            Dim mapDescriptionpi As New StringValuePropertyInfo
            With mapDescriptionpi
                .Name = "MapDescription"
                .ColumnName = "MAP_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Map Description"
                .Description = "Map Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            schema.PropertyInfoList.Add(mapDescriptionpi)

            ' ProductId is optional. It is also the local side of the DefaultProduct relationship
            ' defined at the end of this method.
            Dim productIdpi As New LongValuePropertyInfo
            With productIdpi
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            schema.PropertyInfoList.Add(productIdpi)

            ' Parent product and product code share the PRODUCT_CODE type reference and a
            ' 24-character limit, and neither is required.
            Dim parentProductpi As New StringValuePropertyInfo
            With parentProductpi
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parent Product"
                .Description = "Parent Product"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.PropertyInfoList.Add(parentProductpi)

            Dim productCodepi As New StringValuePropertyInfo
            With productCodepi
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Code"
                .Description = "Product Code"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            schema.PropertyInfoList.Add(productCodepi)

            ' The added-by and changed-by user ids are upper-cased and at most 20 characters. Only
            ' AddedBy is required.
            Dim addedBypi As New StringValuePropertyInfo
            With addedBypi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.PropertyInfoList.Add(addedBypi)

            Dim addedOnpi As New DateValuePropertyInfo
            With addedOnpi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today.Date is evaluated once, when this method runs. The default is
                ' therefore the date on which the schema was built, not the date each object is
                ' created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.PropertyInfoList.Add(addedOnpi)

            Dim changedBypi As New StringValuePropertyInfo
            With changedBypi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            schema.PropertyInfoList.Add(changedBypi)

            Dim changedOnpi As New DateValuePropertyInfo
            With changedOnpi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            schema.PropertyInfoList.Add(changedOnpi)

            ' Required, with a default of 0. Its range is symmetric around zero, so negative
            ' values down to -999999999999 are also accepted.
            Dim concurrencyIdpi As New LongValuePropertyInfo
            With concurrencyIdpi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.PropertyInfoList.Add(concurrencyIdpi)

            ' A code looked up by type EVENT_TYPE within subsystem FND. It is the only property in
            ' this schema marked as available for advanced search.
            Dim functionTypeCodepi As New CodePropertyInfo
            With functionTypeCodepi
                .Name = "FunctionTypeCode"
                .ColumnName = "FUNCTION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Function Type"
                .Description = "Function Type"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "EVENT_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            schema.PropertyInfoList.Add(functionTypeCodepi)

            ' A subcode under the same EVENT_TYPE and FND lookup. Its third parameter is flagged
            ' True and names the FUNCTION_TYPE_CODE column instead of a constant, which ties the
            ' allowed subcodes to the row's function type.
            Dim eventTypeCodepi As New CodePropertyInfo
            With eventTypeCodepi
                .Name = "EventTypeCode"
                .ColumnName = "EVENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Event Type"
                .Description = "Event Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "EVENT_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Code", "FUNCTION_TYPE_CODE", True))
            End With
            schema.PropertyInfoList.Add(eventTypeCodepi)

            ' A required code from the MAP_CATEGORY lookup in subsystem FND. It is the parent
            ' value for MapCategorySubcode below.
            Dim mapCategoryCodepi As New CodePropertyInfo
            With mapCategoryCodepi
                .Name = "MapCategoryCode"
                .ColumnName = "MAP_CATEGORY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Map Category"
                .Description = "Map Category"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            schema.PropertyInfoList.Add(mapCategoryCodepi)

            ' A subcode of MAP_CATEGORY that depends on the MAP_CATEGORY_CODE column through the
            ' True-flagged parameter, in the same pattern as EventTypeCode. It is the only
            ' property here given a medium database fill priority.
            Dim mapCategorySubcodepi As New CodePropertyInfo
            With mapCategorySubcodepi
                .Name = "MapCategorySubcode"
                .ColumnName = "MAP_CATEGORY_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubcode)
                .Caption = "Map Category Subcode "
                .Description = "Map Category Subcode "
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("SubSystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
                .Parameters.Add(New CodeParameter("CODE", "MAP_CATEGORY_CODE", True))
            End With
            schema.PropertyInfoList.Add(mapCategorySubcodepi)

            ' A required code drawn from the MAP_TYPE lookup in subsystem FND.
            Dim mapTypeCodepi As New CodePropertyInfo
            With mapTypeCodepi
                .Name = "MapTypeCode"
                .ColumnName = "MAP_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Map Type"
                .Description = "Map Type"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "MAP_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            schema.PropertyInfoList.Add(mapTypeCodepi)

            ' An optional subsystem code whose lookup is narrowed by the Product_Flag parameter
            ' set to Y.
            Dim subsystemCodepi As New CodePropertyInfo
            With subsystemCodepi
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppSubsystem)
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Product_Flag", "Y", False))
            End With
            schema.PropertyInfoList.Add(subsystemCodepi)

            ' A reference property with no column of its own. It points into the IProducts
            ' collection with zero or one match, joined on this row's ProductId to the product's
            ' ProductId, and the relationship is system managed.
            Dim defaultProductpi As New ListPropertyInfo
            With defaultProductpi
                .Name = "DefaultProduct"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.ReferenceProperty
                .Caption = "Default Product"
                .Description = "This list property displays the Product Info."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Default))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.SystemManaged
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            schema.PropertyInfoList.Add(defaultProductpi)

            ' add the schema for this object
            Me.Schemas.Add(schema)
        End Sub


        ''' <summary>
        ''' Shared, so binding code can get the item's property descriptors without a collection
        ''' instance. It resolves the concrete item type and prefers that type's own public static
        ''' PropertyDescriptors method, including inherited ones because FlattenHierarchy is set.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim apiType As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventDefaultMap))
            Dim info As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, this falls back to the standard
            ' TypeDescriptor view of the type's public properties.
            If info Is Nothing Then
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' The method is static, so it is invoked with no target and no arguments, and its
                ' result is cast to a descriptor collection.
                Return DirectCast(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function
    End Class

End Namespace
