' Defines a typed collection of AR interface map master records and describes how their properties
' map to the FAR_INTERFACE_MAP_MASTER table. InitializeClass sets a default name and namespace,
' then resolves the concrete list and item types from their interfaces through Global.App.
' InitializeSchema builds a single schema that lists every column with its key position, limits,
' default, load priority and code lookup, plus a Details child list joined on the three key
' fields. The Fill overload turns an organization, org unit and setup code into filter criteria
' before loading. The typed members wrap the base collection's members so callers work with
' IARInterfaceMapMaster rather than the base type.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports System.Xml.XPath
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AccountingInfo

    ''' <summary>
    ''' A collection of ARInterfaceMapMaster objects.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of ARInterfaceMapMaster objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class ARInterfaceMapMasters : Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters

#Region "Constructors/Destructors"

        ''' <summary>
        ''' Creates an empty collection.
        ''' </summary>
        Public Sub New()
            ' Delegates all setup to the base constructor; this class adds no state of its own
            ' beyond what its overridden hooks set.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an empty collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' Passes the organization and org unit identifiers straight to the base constructor
            ' without checking them here.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates an empty collection.
        ''' </summary>
        ''' <param name="Name">The collection name val.</param>
        ''' <param name="ParentObject">The parent business object.</param>
        Public Sub New(Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' InitializeClass only replaces an empty Name, so a non-empty name that reaches the
            ' Name property keeps its value rather than becoming the default.
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

        ''' <summary>
        ''' Creates an empty collection.
        ''' </summary>
        ''' <param name="info">A SerializationInfo object.</param>
        ''' <param name="context">A StreamingContext object.</param>
        Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
            ' This is the deserialization constructor that serialization of a Serializable
            ' collection needs. The base class restores the state, and this class adds nothing on
            ' top.
            MyBase.New(info, context)

        End Sub

#Region "Code"

        ''' <summary>
        ''' Initializes the collection type.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Falls back to the default collection name only when Name is empty, so an explicit
            ' name is never overwritten.
            If Name.Length = 0 Then Name = "ARInterfaceMapMasters"
            CALNENIXNamespace = NamespaceEnum.AccountingInfo
            ' The interfaces are stored before the lookups that follow, because each lookup takes
            ' the interface just assigned. The concrete list and item classes come from the
            ' application's interface-to-type mapping rather than being named here.
            _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMasters)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMaster)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "Business Methods"

#Region "List Interface Specific Methods"

        ''' <summary>
        ''' Returns the item at the specified index.
        ''' </summary>
        ''' <param name="nIndex">The index of the item to retrieve.</param>
        Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. For example, with three
                ' items, both -1 and 3 give Nothing, while 0 to 2 return an item.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARInterfaceMapMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Resetting the filter first keeps criteria from an earlier call out of this load. The
        ''' three values match the schema's key columns (SetupCode at position 1, OrganizationId at
        ''' 2, OrganizationUnitId at 3), although the parameters arrive in a different order. The
        ''' parameterless Fill then loads using the filter as built here.
        ''' </summary>
        Public Overridable Overloads Sub Fill(SetupCode As String, OrganizationId As String, OrganizationUnitId As String)
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("SetupCode", SetupCode)
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an item to the collection.
        ''' </summary>
        ''' <param name="Item">The item to add.</param>
        Public Function Add(Item As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster) As Integer Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters.Add
            ' The returned index is Count - 1 taken after the add, that is, the last position. For
            ' example, if the collection held two items, the result is 2.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new item to the collection.
        ''' </summary>
        ''' <returns>The new item.</returns>
        Public Function AddNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters.AddNew
            ' Routes through the base AddNew and hands the result back as the item interface.
            ' Compare CreateNew, which builds an object without calling the base add.
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Creates a new item for the collection.
        ''' </summary>
        ''' <returns>The created item.</returns>
        Public Function CreateNew() As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters.CreateNew
            ' Builds the item through the base factory. Nothing in this method adds the object to
            ' the list, so the caller decides whether to Add it.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew
            ' Marks the object as new so that later persistence can tell it apart from a loaded
            ' record.
            obj.IsNewObjectFlag = True
            Return obj
        End Function

        ''' <summary>
        ''' Removes an item from the collection.
        ''' </summary>
        ''' <param name="Item">The item to remove.</param>
        Public Shadows Sub Remove(Item As CALNENIX.API.AccountingInfo.IARInterfaceMapMaster) Implements CALNENIX.API.AccountingInfo.IARInterfaceMapMasters.Remove
            ' Shadows hides the base Remove when the collection is used through this class type,
            ' so callers get the typed signature. The work is still done by the base class.
            MyBase.Remove(Item)
        End Sub

#End Region

#End Region

#Region "Schema Methods"

        ''' <summary>
        ''' Initializes the list schema. 
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' A fresh schema object is built on each call and registered only at the end, once
            ' every property description has been added.
            Dim si As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            Dim spi As CALNENIX.API.Core.StringValuePropertyInfo
            Dim dpi As CALNENIX.API.Core.DateValuePropertyInfo
            Dim bpi As CALNENIX.API.Core.BooleanValuePropertyInfo
            Dim cpi As CALNENIX.API.Core.CodePropertyInfo
            Dim lpi As CALNENIX.API.Core.ListPropertyInfo

            ' The schema is keyed by the list interface's full name and tied to the physical
            ' table, which each ColumnName below refers to.
            si.Name = _ListInterface.FullName
            si.ItemCaption = "AR Interface Map Master"
            si.TableName = "FAR_INTERFACE_MAP_MASTER"
            si.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
            End With
            spi.IsRequired = True
            ' OrganizationId is the second part of the three-part key. The order is SetupCode,
            ' OrganizationId, OrganizationUnitId.
            spi.KeyPosition = 2
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' Values are limited to 8 characters and stored in uppercase. OrganizationUnitId below
            ' uses the same limits and the same ORG type reference.
            spi.MaxLength = 8
            spi.Capitalization = CapitalizationRuleEnum.Uppercase
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "ORG"
            si.Add(spi)
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
            End With
            spi.IsRequired = True
            ' OrganizationUnitId is the third and last key column and is required, just like the
            ' other two key parts.
            spi.KeyPosition = 3
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            spi.MaxLength = 8
            spi.Capitalization = CapitalizationRuleEnum.Uppercase
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "ORG"
            si.Add(spi)
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "SetupName"
                .ColumnName = "SETUP_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Setup Name"
                .Description = "This value property displays the setup name."
                .IsValueType = True
            End With
            ' SetupName is optional, is not part of the key, and is one of the few properties
            ' exposed to advanced search.
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            spi.MaxLength = 50
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "MEDIUM_DESCRIPTION"
            spi.IsAvailableForAdvancedSearch = True
            si.Add(spi)
            '
            bpi = New BooleanValuePropertyInfo()
            With bpi
                .Name = "ValidFlag"
                .ColumnName = "VALID_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Valid"
                .Description = "This value property allows for the setting of the Valid flag."
                .IsValueType = True
            End With
            bpi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' The ValidFlag checkbox starts unchecked on new records.
            bpi.DefaultValue = False
            bpi.AccessModifier = AccessModifiers.ListProtected
            bpi.TypeRef = "YES_NO"
            si.Add(bpi)
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
            End With
            ' The audit columns (AddedBy, AddedOn, ChangedBy, ChangedOn) use Low fill priority.
            ' Every other database column here uses High.
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
            ' User IDs allow up to 20 characters and are stored in uppercase. ChangedBy repeats
            ' these rules.
            spi.MaxLength = 20
            spi.Capitalization = CapitalizationRuleEnum.Uppercase
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "USER_ID"
            si.Add(spi)
            '
            dpi = New DateValuePropertyInfo()
            With dpi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
            End With
            ' AddedOn and ChangedOn carry only the datetime type reference. They set no range or
            ' required rule.
            dpi.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
            dpi.AccessModifier = AccessModifiers.ListProtected
            dpi.TypeRef = "datetime"
            si.Add(dpi)
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
            End With
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
            spi.MaxLength = 20
            spi.Capitalization = CapitalizationRuleEnum.Uppercase
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "USER_ID"
            si.Add(spi)
            '
            dpi = New DateValuePropertyInfo()
            With dpi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
            End With
            dpi.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
            dpi.AccessModifier = AccessModifiers.ListProtected
            dpi.TypeRef = "datetime"
            si.Add(dpi)
            '
            Dim lngpi As New LongValuePropertyInfo()
            With lngpi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
            End With
            ' ConcurrencyId loads at High priority along with the business columns, even though
            ' the other bookkeeping columns load at Low.
            lngpi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            lngpi.MinValue = 0
            ' The upper bound of twelve nines is larger than Int32 allows, which is why this
            ' property uses a long property info with an Int64 type.
            lngpi.MaxValue = 999999999999
            lngpi.AccessModifier = AccessModifiers.ListProtected
            lngpi.TypeRef = "CONCURRENCY_ID"
            si.Add(lngpi)
            '
            bpi = New BooleanValuePropertyInfo()
            With bpi
                .Name = "APVoucherCrDrFlag"
                .ColumnName = "AP_VOUCHER_CR_DR_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Create two records for each voucher in export file"
                .Description = "This value property allows for the setting of the AP Voucher Cr Dr flag."
                .IsValueType = True
            End With
            bpi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' This is the only Boolean flag here that defaults to True. ValidFlag and
            ' SplitExportFileFlag both default to False.
            bpi.DefaultValue = True
            bpi.AccessModifier = AccessModifiers.ListProtected
            bpi.TypeRef = "YES_NO"
            si.Add(bpi)
            '
            spi = New StringValuePropertyInfo()
            With spi
                .Name = "SetupCode"
                .ColumnName = "SETUP_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Setup"
                .Description = "This value property displays the setup code."
                .IsValueType = True
            End With
            spi.IsRequired = True
            ' SetupCode can be set when a record is inserted but cannot be changed on update. This
            ' keeps the key stable, and the same value is passed down to the Details rows through
            ' the relationship below.
            spi.IsReadOnly.OnUpdate = True
            spi.KeyPosition = 1
            spi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' Setup codes can be up to 24 characters, three times the limit on the organization
            ' columns.
            spi.MaxLength = 24
            spi.Capitalization = CapitalizationRuleEnum.Uppercase
            spi.AccessModifier = AccessModifiers.ListProtected
            spi.TypeRef = "CODE_CODE"
            si.Add(spi)
            '
            bpi = New BooleanValuePropertyInfo()
            With bpi
                .Name = "SplitExportFileFlag"
                .ColumnName = "SPLIT_EXPORT_FILE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Split Export File By Financial Company"
                .Description = "This value property allows for the setting of the Split Export File flag."
                .IsValueType = True
            End With
            bpi.DatabaseFillPriority = DatabasePropertyLoadPriority.High
            ' Splitting the export file by financial company is off by default.
            bpi.DefaultValue = False
            bpi.AccessModifier = AccessModifiers.ListProtected
            bpi.TypeRef = "YES_NO"
            si.Add(bpi)
            '
            cpi = New CodePropertyInfo()

            ' Each code property holds an AppCode value. Its allowed values come from the
            ' Subsystem and Type parameters added after its With block, not from anything set
            ' inside the block.
            With cpi
                .Name = "InterfaceTypeCode"
                .ColumnName = "INTERFACE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Interface Type"
                .Description = "This code property displays the Interface Type code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .IsRequired = True
                ' InterfaceTypeCode is required and fixed after insert, and it is one of the two
                ' properties marked for advanced search.
                .IsReadOnly.OnUpdate = True
                .IsAvailableForAdvancedSearch = True
                .AccessModifier = AccessModifiers.ListProtected
            End With

            ' The lookup for this property is the FAR subsystem's INTERFACE_TYPE list. The cp
            ' variable is reused for every parameter that follows.
            Dim cp As New CodeParameter("Subsystem", "FAR", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "INTERFACE_TYPE", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            cpi = New CodePropertyInfo()

            With cpi
                .Name = "FileFormatCode"
                .ColumnName = "FILE_FORMAT_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "File Format"
                .Description = "This code property displays the File Format code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .IsRequired = True
                ' FileFormatCode follows the same rules as InterfaceTypeCode: it is required and
                ' locked on update. Its list is FAR's FILE_FORMAT.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ListProtected
            End With

            cp = New CodeParameter("Subsystem", "FAR", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "FILE_FORMAT", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            cpi = New CodePropertyInfo()

            With cpi
                .Name = "DelimiterCode"
                .ColumnName = "DELIMITER_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Delimiter"
                .Description = "This code property displays the Delimiter code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                ' DelimiterCode is optional and stays editable after insert. It sets neither
                ' IsRequired nor IsReadOnly.
                .AccessModifier = AccessModifiers.ListProtected
            End With

            ' The delimiter and enclose-by lookups use the APP subsystem, while every other code
            ' property here uses FAR.
            cp = New CodeParameter("Subsystem", "APP", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "DELIMITER", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            cpi = New CodePropertyInfo()

            With cpi
                .Name = "EncloseByCode"
                .ColumnName = "ENCLOSE_BY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Enclosed by"
                .Description = "This code property displays the Enclose By code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                ' EncloseByCode is optional and editable, the same as DelimiterCode.
                .AccessModifier = AccessModifiers.ListProtected
            End With

            cp = New CodeParameter("Subsystem", "APP", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "ENCLOSED_BY", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            cpi = New CodePropertyInfo()

            With cpi
                .Name = "MasterDetailFileCode"
                .ColumnName = "MASTER_DETAIL_FILE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Master Detail File"
                .Description = "This code property displays the Master Detail File code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                ' MasterDetailFileCode is locked on update but not required, so it can be left
                ' empty on insert and then never set afterward.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ListProtected
            End With

            cp = New CodeParameter("Subsystem", "FAR", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "MASTER_DETAIL_FILE", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            cpi = New CodePropertyInfo()
            With cpi
                .Name = "CrDrDisplayCode"
                .ColumnName = "CR_DR_DISPLAY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Cr/Dr in Export File"
                .Description = "This code property displays the Cr/Dr in Export File"
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                ' CrDrDisplayCode is optional and editable. Its values come from FAR's
                ' CR_DR_DISPLAY list.
                .AccessModifier = AccessModifiers.ListProtected
            End With
            cp = New CodeParameter("Subsystem", "FAR", False)
            cpi.Parameters.Add(cp)
            cp = New CodeParameter("Type", "CR_DR_DISPLAY", False)
            cpi.Parameters.Add(cp)
            si.Add(cpi)
            '
            lpi = New ListPropertyInfo()
            With lpi
                .Name = "Details"
                .Type = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Details"
                .Description = "This list property displays the AR Interface Map Details."
                .IsValueType = False

                ' Details points to the detail collection interface instead of a column. That is
                ' why this list property has no ColumnName and sets IsValueType to False.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The three relationship pairs join master to detail on the same three fields as
                ' the master key. Each uses the Always propagation flag, so detail rows share the
                ' master's organization, org unit and setup code.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
                .Relationship.Add(New RelationshipPair("SetupCode", "SetupCode", True, ValuePropogationFlags.Always))
                ' The relationship is marked as a detail list, which makes Details a child
                ' collection of each master record.
                .Relationship.RelationshipType = RelationshipTypeEnum.DetailList
                .AccessModifier = AccessModifiers.ListProtected
            End With
            si.Add(lpi)
            '
            spi = New StringValuePropertyInfo()
            ' ValidSetup has no ColumnName, so it is not read from a table column. It is typed as
            ' String, while the stored ValidFlag is Boolean.
            With spi
                .Name = "ValidSetup"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Valid Setup"
                .Description = "This transient property returns the value of the Valid Setup flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ListProtected
            End With
            si.Add(spi)
            '
            Schemas.Add(si)
        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the item type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim mi As MethodInfo
            ' The item type is resolved through the same interface mapping that InitializeClass
            ' uses, so the descriptors match the class the collection actually creates.
            Dim itemType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARInterfaceMapMaster))
            ' FlattenHierarchy lets a public static PropertyDescriptors method declared on a base
            ' class of the item type be found as well.
            mi = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' If the item type has no such method, the descriptors come from standard
                ' TypeDescriptor reflection over the item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' The method is static and takes no arguments, so it is invoked with no target and no
            ' parameters, and its result is cast to a descriptor collection.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class

End Namespace
