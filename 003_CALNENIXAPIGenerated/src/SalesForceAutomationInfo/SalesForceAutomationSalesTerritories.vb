' Defines a bindable collection of sales territory business objects on top of the shared
' business-object collection base. InitializeClass fixes the collection's name, its namespace and
' the interface and concrete types of the list and its items, and InitializeSchema reads the list
' interface set there. InitializeSchema describes the SFA_SALES_TERRITORY table: its three-part
' key, plain and code-lookup columns, and the lists linking a territory to its children, parent,
' goals and orders. The typed members (Item, Add, AddNew, CreateNew, Remove, keyed Fill) hand each
' call to the base class and narrow the result to the territory interface. PropertyDescriptors
' uses the same interface-to-type lookup to reach the concrete item type's descriptors.
Namespace SalesForceAutomationInfo

    ''' <summary>
    ''' The fourth constructor below takes SerializationInfo and StreamingContext and passes them to
    ''' the base, which is the constructor the runtime calls when the base serializes through
    ''' ISerializable. ListBindable and Bindable let designers and data-binding code offer this
    ''' collection as a list source. The Description text is what those tools display for the type.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of Sales Force Automation Sales Territory objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class SalesForceAutomationSalesTerritories
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories

        ''' <summary>
        ''' Does nothing beyond the base constructor; any class setup happens in the overridden
        ''' InitializeClass and InitializeSchema.
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Both ids go to the base constructor unchanged, and nothing in this class reads them
        ''' afterwards.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Name and parent are forwarded unchanged. InitializeClass keeps a Name that is already
        ''' non-empty when it runs and only falls back to the class name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor. The runtime finds it by this exact signature when
        ''' rebuilding an ISerializable instance, so removing it or changing its parameters breaks
        ''' deserialization of this collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Set up the class attributes here.  i.e. Name, Namespace, ListType, ItemType, etc...
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()
            ' Reads Name.Length directly, so Name must already be a string (possibly empty) and
            ' not Nothing when this runs. A caller-supplied name is left alone, and only an empty
            ' one is replaced.
            If Me.Name.Length = 0 Then
                Me.Name = "SalesForceAutomationSalesTerritories"
            End If
            ' Tags the collection with the SalesForceAutomationInfo area of the shared namespace
            ' enumeration used across the API.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.SalesForceAutomationInfo
            ' InitializeSchema uses _ListInterface.FullName as the schema name, so this assignment
            ' has to happen before the schema is built, or that read fails on Nothing.
            Me._ListInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories)
            ' Resolves the concrete collection type registered for the list interface through App.
            ' The same lookup, for the item interface, is what PropertyDescriptors relies on at
            ' the end of this class.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            ' The item interface is stored next to the list interface so the base can tell which
            ' element type this collection holds.
            Me._ItemInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
            ' The concrete item type comes from the same App mapping. If no type is registered for
            ' the interface, this field ends up holding whatever GetAPITypeForInterface returns
            ' for a missing entry.
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ''' 2 reach the base indexer, while 3 or -1 give Nothing. Callers must therefore test for
        ''' Nothing rather than catch an exception.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory _
                   Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.Item
            Get
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' The base indexer returns the base element type, and the value is narrowed to
                    ' the territory interface on return. An element that does not implement that
                    ' interface would fail the conversion here.
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Overloaded Filling using primary keys
        ''' </summary>
        ''' <param name="OrganizationId">Organization Id</param>
        ''' <param name="OrganizationUnitId">Organization Unit Id</param>
        ''' <param name="SalesTerritory">Sales Territory</param>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SalesTerritory As String) _
                   Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.Fill
            ' The filter is cleared first so conditions left from an earlier Fill call are not
            ' combined with the three key values added next.
            Me.Filter.Reset()
            ' The filter keys are the schema property names (OrganizationId, OrganizationUnitId,
            ' SalesTerritory), not the column names ORG_ID, ORG_UNIT_ID and SALES_TERRITORY. They
            ' are also the three properties given key positions 1 to 3 in InitializeSchema.
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("SalesTerritory", SalesTerritory)
            ' The parameterless base Fill does the actual load, using the filter that was just
            ' built. A full key normally selects at most one territory.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns the index of the new item in the style of IList.Add.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory) As Integer _
                   Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.Add
            ' The value returned on the next line is derived from Count after the call, so it
            ' assumes the base Add appends at the end.
            MyBase.Add(Item)
            ' Example: with two territories held, the add makes Count 3 and the method returns 2,
            ' the position of the appended item.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew by name. A plain Me.AddNew inside this method would call
        ''' itself again. The cast on the next line is what reaches the inherited method.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory _
                   Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.AddNew
            ' Calling through BindingList(Of IBusinessObject) runs the standard binding path:
            ' AddingNew is raised and AddNewCore runs, the item is added to the list, and it is
            ' returned. The result is then narrowed to the territory interface.
            Return CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew
        End Function

        ''' <summary>
        ''' Unlike AddNew, this does not go through BindingList.AddNew. The object comes from the
        ''' base's BaseCreateNew, so whether it joins the list is decided there, not in this method.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory _
                   Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.CreateNew
            Dim SourceObject As CALNENIX.API.Core.IBusinessObject
            SourceObject = MyBase.BaseCreateNew
            ' IsNewObjectFlag is set on every object produced here before it is handed back, so
            ' callers always receive an object already marked as new.
            SourceObject.IsNewObjectFlag = True
            ' The IBusinessObject is narrowed to the territory interface on return, so
            ' BaseCreateNew must build an object of the registered item type.
            Return SourceObject
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory) _
                   Implements API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories.Remove
            ' Delegates straight to the base removal. Nothing here checks whether the item is
            ' actually in this collection.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one Schema describing the table behind this collection and adds it to Schemas
        ''' once every property is in place. Properties are created in code here rather than read
        ''' from any metadata source. Fill's filter names and the relationship pairs further down
        ''' refer to these property names, so renaming a property means changing them too.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            'Manually generated the Schema here
            Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            'Add the Name, ItemCaption, etc...
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Sales Force Automation Sales Territory"
            ' The table name is what ties these property definitions to the database object.
            ' DatabaseObjectType marks it as a table.
            oSchema.TableName = "SFA_SALES_TERRITORY"
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


            '*******************  Manually Added Properties here 


            Dim oStringPropertyInfo As CALNENIX.API.Core.StringValuePropertyInfo


            '===========================================
            'OrganizationId String/8 PRIMARY KEY
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' First key column, KeyPosition 1. It is required, at most 8 characters, and set to
            ' Uppercase capitalization. IsReadOnly.OnUpdate is set so the key value is flagged
            ' read-only on update.
            With oStringPropertyInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            ' Each property object is added to the schema as soon as its settings are complete.
            oSchema.Add(oStringPropertyInfo)
            ' The variable is cleared here, and a new instance is created for the next column.
            ' Reusing the same instance without New would change the entry already added to the
            ' schema.
            oStringPropertyInfo = Nothing

            '===========================================
            'OrganizationUnitId String/8 PRIMARY KEY
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Second key column, KeyPosition 2, with the same length, capitalization, required and
            ' read-on-update rules as OrganizationId. The two also share the ORG TypeRef.
            With oStringPropertyInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing

            '===========================================
            'SalesTerritory String/24 PRIMARY KEY
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Third key column, KeyPosition 3, up to 24 characters. Unlike the two org keys it
            ' sets no Capitalization rule. It shares its TypeRef and length with
            ' CurrentParentSalesTerritory, which is the column the parent and child relationships
            ' below compare it against.
            With oStringPropertyInfo
                .Name = "SalesTerritory"
                .ColumnName = "SALES_TERRITORY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Sales Territory"
                .Description = "Sales Territory"
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
                ' Marked for advanced search, as are the description, group, status and product
                ' sales type entries, and no other column.
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing


            '===========================================
            'SalesTerritoryDescription String/50
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Required, up to 50 characters. Its caption is shortened to "Description", while its
            ' Description text keeps the full name.
            With oStringPropertyInfo
                .Name = "SalesTerritoryDescription"
                .ColumnName = "SALES_TERRITORY_DESCR"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Description"
                .Description = "Sales Territory Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing


            '===========================================
            'SalesTerritoryGroupLevelNumber Integer
            '===========================================
            Dim oIntPropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
            ' Integer property bounded by MinValue 0 and MaxValue 999. Example: 0 and 999 lie
            ' inside the range, while 1000 and -1 fall outside it. It is also required.
            oIntPropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oIntPropertyInfo
                .Name = "SalesTerritoryGroupLevelNumber"
                .ColumnName = "SALES_TERRITORY_GROUP_LEVEL_NO"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Group Level No."
                .Description = "Sales Territory Group Level Number"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            oSchema.Add(oIntPropertyInfo)
            oIntPropertyInfo = Nothing


            '===========================================
            'Comments String/255
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Optional, since IsRequired is never set, up to 255 characters, with no
            ' capitalization rule.
            With oStringPropertyInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing


            '===========================================
            'AddedBy String/20
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Required, up to 20 characters and uppercased, sharing the USER_ID TypeRef with
            ' ChangedBy.
            With oStringPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing

            '===========================================
            'AddedOn DateTime
            '===========================================
            Dim oDatePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
            oDatePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            ' Required date. Its default is set once, here, while the schema is being built.
            With oDatePropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' DateTime.Today comes from the local machine clock, at midnight. Because it is
                ' read during InitializeSchema, every object using this schema gets the date of
                ' the day the schema was built, not the day the object was created.
                .DefaultValue = DateTime.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDatePropertyInfo)
            oDatePropertyInfo = Nothing


            '===========================================
            'ChangedBy  String/20
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Same length, capitalization and TypeRef as AddedBy, but optional and with no
            ' default.
            With oStringPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing


            '===============================================================================
            'ChangedOn datetime Date [T_MODDATE]
            '===============================================================================
            oDatePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            ' Optional date with no default value, unlike AddedOn and SalesTerritoryStatusDate.
            With oDatePropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDatePropertyInfo)
            oDatePropertyInfo = Nothing

            ' Declared here and first used for ConcurrencyId. The code variable on the next line
            ' is used by every code-lookup property after it.
            Dim oLongPropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo

            Dim oCodePropertyInfo As CALNENIX.API.Core.CodePropertyInfo


            '===========================================
            'ConcurrencyId Long
            '===========================================
            oLongPropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            ' Int64 column, required, defaulting to 0.
            With oLongPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                ' The bounds are plus and minus 999,999,999,999 (twelve nines). They exceed the
                ' Int32 range, so the literals are typed as Long, matching the Int64 column type.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongPropertyInfo)
            oLongPropertyInfo = Nothing

            '===========================================
            '#1 SalesTerritoryStatusDate DateTime
            '===========================================
            oDatePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
            ' Required date, and the only default in this schema taken from App.ServerDateTime,
            ' not from the local clock used for AddedOn.
            With oDatePropertyInfo
                .Name = "SalesTerritoryStatusDate"
                .ColumnName = "SALES_TERRITORY_STATUS_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Status Date"
                .Description = "Sales Territory Status Date"
                .IsValueType = True
                .IsRequired = True
                ' The time part is dropped with .Date. The value is still read once, when the
                ' schema is built, so it carries that moment's server date.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDatePropertyInfo)
            oDatePropertyInfo = Nothing

            '===========================================
            'CurrentParentSalesTerritory String/24
            '===========================================
            oStringPropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
            ' Optional, same length and TypeRef as the SalesTerritory key.
            ' ParentSalesTerritoryInfo matches this column to another territory's SalesTerritory,
            ' and ChildSalesTerritories matches it in the opposite direction.
            With oStringPropertyInfo
                .Name = "CurrentParentSalesTerritory"
                .ColumnName = "CURRENT_PARENT_SALES_TERRITORY"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Column
                .Caption = "Current Parent Sales Territory"
                .Description = "Current Parent Sales Territory"
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oStringPropertyInfo)
            oStringPropertyInfo = Nothing

            '===========================================
            'SalesTerritoryType Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Code-lookup property. PropertyType is Code and the value type is AppCode. The two
            ' parameters restrict the allowed values to code type SALES_TERRITORY_TYPE in
            ' subsystem SFA. It is required.
            With oCodePropertyInfo
                .Name = "SalesTerritoryTypeCode"
                .ColumnName = "SALES_TERRITORY_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Type"
                .Description = "Sales Territory Type Code"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SALES_TERRITORY_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing


            '===========================================
            'ProductSalesType Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Same lookup pattern with code type PRODUCT_SALES_TYPE. It is optional but available
            ' to advanced search.
            With oCodePropertyInfo
                .Name = "ProductSalesTypeCode"
                .ColumnName = "PRODUCT_SALES_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Product Sales Type"
                .Description = "Product Sales Type Code"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PRODUCT_SALES_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing

            '===========================================
            'SalesRepSource Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Optional lookup restricted to code type SALES_REP_SOURCE in subsystem SFA.
            With oCodePropertyInfo
                .Name = "SalesRepSourceCode"
                .ColumnName = "SALES_REP_SOURCE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Sales Rep Source"
                .Description = "Sales Rep Source Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SALES_REP_SOURCE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing


            '===========================================
            '#5 SalesTerritoryGroup Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Required lookup on code type SALES_TERRITORY_GROUP, and searchable.
            With oCodePropertyInfo
                .Name = "SalesTerritoryGroupCode"
                .ColumnName = "SALES_TERRITORY_GROUP_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Group"
                .Description = "Sales Territory Group Code"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SALES_TERRITORY_GROUP", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing


            '===========================================
            '#1 CommissionPercentRule Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Required lookup on code type COMMISSION_PCT_RULE in subsystem SFA.
            With oCodePropertyInfo
                .Name = "CommissionPercentRuleCode"
                .ColumnName = "COMMISSION_PCT_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Commission Pct Rule"
                .Description = "Commission Percent Rule Code"
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "COMMISSION_PCT_RULE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing


            '===========================================
            ' SalesTerritoryStatus Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Required, searchable lookup on code type SALES_TERRITORY_STATUS.
            ' SalesTerritoryStatusDate above stores the date alongside it.
            With oCodePropertyInfo
                .Name = "SalesTerritoryStatusCode"
                .ColumnName = "SALES_TERRITORY_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Status"
                .Description = "Sales Territory Status Code"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SALES_TERRITORY_STATUS", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing

            '===========================================
            ' SalesTerritoryCategoryCode
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Optional lookup on code type SALES_TERRITORY_CATEGORY in subsystem SFA.
            With oCodePropertyInfo
                .Name = "SalesTerritoryCategoryCode"
                .ColumnName = "SALES_TERRITORY_CATEGORY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Category"
                .Description = "Sales Territory Category Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SALES_TERRITORY_CATEGORY", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SFA", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing

            '===========================================
            '#1 Subsystem Code
            '===========================================
            oCodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            ' Differs from the other lookups: its value type is AppSubsystem, not AppCode. Its
            ' single parameter is SALES_COMM_ENABLED_FLAG = "Y" instead of a Type/Subsystem pair,
            ' so it narrows subsystems, not codes.
            With oCodePropertyInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppSubsystem)
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SALES_COMM_ENABLED_FLAG", "Y", False))
            End With
            oSchema.Add(oCodePropertyInfo)
            oCodePropertyInfo = Nothing

            '================================================================================================================================
            'A collection of Sales Force Automation Sales Territory Hierarchies
            '================================================================================================================================
            Dim oListPropertyInfo As CALNENIX.API.Core.ListPropertyInfo

            '===========================================
            '#1 Sales Force Automation Sales Territory Hierarchies List
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' First child list. Each RelationshipPair maps a property of this territory to a
            ' property of the target collection's items. Here all three key parts are matched to
            ' same-named properties, and the type is OwnerChild. MaxOccurs 0 is used on every
            ' many-item list in this schema, while the lists aimed at a single parent or order use
            ' 1.
            With oListPropertyInfo
                .Name = "Hierarchies"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchies)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Hierarchies"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchies)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Pairs are name-based, so they stay valid only while both sides keep these
                ' property names. The three together repeat the KeyPosition 1 to 3 key.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "SalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OwnerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '================================================================================================================================
            'A collection of Sales Force Automation Sales Territory Mappings
            '================================================================================================================================
            '===========================================
            '#1 Sales Force Automation Sales Territory Mappings List
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Same OwnerChild shape as Hierarchies, joined on the full three-part key, but
            ' targeting the mappings collection.
            With oListPropertyInfo
                .Name = "Mappings"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMappings)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Mappings"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryMappings)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "SalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OwnerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '================================================================================================================================
            'A collection of Sales Force Automation Sales Territory SalesReps
            '================================================================================================================================
            '===========================================
            '#1 Sales Force Automation Sales Territory SalesReps List
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Sales reps for this territory, joined on the full three-part key as an OwnerChild
            ' list.
            With oListPropertyInfo
                .Name = "SalesReps"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "SalesReps"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritorySalesReps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "SalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OwnerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '================================================================================================================================
            'A collection of Sales Force Automation Sales Territory ParentSalesTerritory
            '================================================================================================================================
            '===========================================
            '#1 Sales Force Automation Sales Territory ParentSalesTerritory List
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Self-association to the parent territory, within the same organization and unit.
            ' This row's CurrentParentSalesTerritory is compared to another territory's
            ' SalesTerritory. Example: a territory whose parent column holds "WEST" links to the
            ' territory whose key is "WEST". MaxOccurs is 1, and Type is the single-item
            ' interface, while the target stays the territories collection.
            With oListPropertyInfo
                .Name = "ParentSalesTerritoryInfo"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Parent Sales Territory Info"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CurrentParentSalesTerritory", "SalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '================================================================================================================================
            'Goals List 
            '================================================================================================================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Goals use the same OwnerChild pattern and three-part key join as Hierarchies,
            ' Mappings and SalesReps.
            With oListPropertyInfo
                .Name = "Goals"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Goals"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoals)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "SalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OwnerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '================================================================================================================================
            'ChildSalesTerritories List 
            '================================================================================================================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Reverse of ParentSalesTerritoryInfo. This territory's SalesTerritory is compared to
            ' other territories' CurrentParentSalesTerritory. Example: the "WEST" territory
            ' collects every territory in the same organization and unit whose parent column is
            ' "WEST". It is an Association, not OwnerChild, so the children are linked rather than
            ' owned.
            With oListPropertyInfo
                .Name = "ChildSalesTerritories"
                .Type = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Child Sales Territories"
                .Description = "Sales Territories which are hierarchical children of this Sale Territory"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritories)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "CurrentParentSalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '===========================================
            '#1 Order List OrderMaster OrderMasterBillSalesTerritory
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Links to order masters whose BillSalesTerritory equals this territory's key, within
            ' the same organization and unit. The SalesTerritory pair is listed first here, while
            ' the other lists put the organization pairs first. MaxOccurs is 1.
            With oListPropertyInfo
                .Name = "OrderMasterBillSalesTerritory"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderMaster)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Bill Sales Territory"
                .Description = "Bill Sales Territory for the Order Master"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "BillSalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing

            '===========================================
            '#1 Order List OrderMaster OrderMasterShipSalesTerritory
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Same as the bill list, but compared against the order master's ShipSalesTerritory
            ' property.
            With oListPropertyInfo
                .Name = "OrderMasterShipSalesTerritory"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderMaster)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Ship Sales Territory"
                .Description = "Ship Sales Territory for the Order Master"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "ShipSalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing


            '===========================================
            '#2 Order List OrderDetail OrderDetailShipSalesTerritory
            '===========================================
            oListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
            ' Last property added before the schema is appended to Schemas. It links order details
            ' whose ShipSalesTerritory matches this key, with the pairs back in organization-first
            ' order.
            With oListPropertyInfo
                .Name = "OrderDetailShipSalesTerritory"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Ship Sales Territory"
                .Description = "Ship Sales Territory for the Order Detail"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SalesTerritory", "ShipSalesTerritory", True, CALNENIX.Enumerations.ValuePropogationFlags.Standard))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oListPropertyInfo)
            oListPropertyInfo = Nothing


            '==============================================================================
            ' Append this schema to the list of Schemas for this class
            '==============================================================================
            Me.Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Shared helper, so it works without a collection instance. It resolves the concrete item
        ''' type through App and uses that type's own public static PropertyDescriptors, inherited
        ''' ones included. Otherwise it falls back to the standard TypeDescriptor properties. The
        ''' lookup must return a type, because GetMethod is called on it directly.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' T holds the concrete item type, not this collection's type.
            Dim T As System.Type
            ' Holds the static method found on T, or Nothing when T has none.
            Dim m As System.Reflection.MethodInfo

            'Find my type...
            T = App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory))

            'Get the method...
            m = T.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                                   System.Reflection.BindingFlags.Public Or _
                                                   System.Reflection.BindingFlags.FlattenHierarchy)
            'Invoke and return the value, if we find it.  Otherwise, use the default (base class)
            If m Is Nothing Then
                ' Fallback when T has no public static PropertyDescriptors: the component model's
                ' standard reflection over T's public properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(T)
            Else
                ' Invoked with no target and no arguments, so the method found must be static and
                ' parameterless. The returned Object is converted to PropertyDescriptorCollection.
                ' If T declares more than one public static overload of that name, the GetMethod
                ' call above throws AmbiguousMatchException before this line is reached.
                Return m.Invoke(Nothing, Nothing)
            End If

        End Function

    End Class

End Namespace
