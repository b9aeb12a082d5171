' Provides a typed, data-bindable collection of fund-raising event invite list business objects on
' top of the core BusinessObjectCollection. InitializeClass sets the collection name and
' namespace, and resolves the concrete list and item types from their interfaces through App.
' InitializeSchema builds one schema that maps item properties to columns of FND_EVENT_INVITE_LIST
' and adds several properties with no column. The typed members wrap the base collection's untyped
' Item, Add, AddNew, CreateNew and Remove and cast the results to IFundRaisingEventInviteList.
' Fill narrows the collection's shared Filter to one attendance list name before delegating to the
' base Fill.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, and the two binding
''' attributes let designers and grids treat the collection as a bindable list.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Fund Raising Event Invite List objects")> _
Public Class FundRaisingEventInviteLists
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists

    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor, so any setup beyond that
    ''' happens in the overridden InitializeClass and InitializeSchema hooks.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Scopes the collection to an organisation and org unit, passed through unchanged to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    ''' <summary>
    ''' Takes the collection's name and its owning business object; a non-empty Name here survives
    ''' the defaulting in InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute; the base class restores
    ''' state from info and context.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    
    #Region "IFundRaisingEventInviteLists Members"

    ''' <summary>
    ''' Sets identity and type metadata on fields of the base class, which the schema setup and the
    ''' typed members rely on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Name is read through Length, so it must not be Nothing here; only an empty name is
        ' replaced, so a caller-supplied name is kept.
        If (Me.Name.Length = 0) Then
            Me.Name = "FundRaisingEventInviteLists"
        End If

        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        Me._ListInterface = GetType(IFundRaisingEventInviteLists)
        ' The concrete list and item types are looked up from the interfaces rather than named
        ' directly, so the collection creates whatever implementation App maps to each interface.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IFundRaisingEventInviteList)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0 to 2
    ''' return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventInviteList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.Item
        Get
            If ((nIndex >= 0) _
                        And (nIndex < Me.Items.Count)) Then
                Return CType(MyBase.Item(nIndex), IFundRaisingEventInviteList)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reset clears any earlier criteria, so repeated calls don't stack filters; the filter key
    ''' matches the AttendanceListName property defined in the schema, and the filter stays set on
    ''' the collection after the load.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AttendanceListName As String) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.Fill
        Me.Filter.Reset()
        Me.Filter.Add("AttendanceListName", AttendanceListName)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 as the new item's index on the assumption that the base appends at the
    ''' end; adding to an empty collection returns 0.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IFundRaisingEventInviteList) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.Add
        MyBase.Add(Item)
        Return (Me.Count - 1)
    End Function

    ''' <summary>
    ''' Delegates creation to the base AddNew and only narrows the result to the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As IFundRaisingEventInviteList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.AddNew
        Return CType(MyBase.AddNew, IFundRaisingEventInviteList)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this explicitly marks the object created by BaseCreateNew as new before
    ''' returning it typed.
    ''' </summary>
    Public Overloads Function CreateNew() As IFundRaisingEventInviteList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.CreateNew
        Dim Item As IBusinessObject = MyBase.BaseCreateNew
        Item.IsNewObjectFlag = True
        Return CType(Item, IFundRaisingEventInviteList)
    End Function

    ''' <summary>
    ''' Thin typed wrapper; removal behaviour is entirely that of the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingEventInviteList) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteLists.Remove
        MyBase.Remove(Item)
    End Sub

    #End Region

    #Region "Schema"

    ''' <summary>
    ''' Builds a single schema keyed by the list interface's full name, so InitializeClass must
    ''' already have set _ListInterface; each property info is added in the order written here.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Fund Raising Event Invite List"
        Schema.TableName = "FND_EVENT_INVITE_LIST"
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
        ' pi is reused for the first three properties; the remaining properties each get their own
        ' variable.
        Dim pi As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        Dim pComments As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
        Dim pCreationMethodCode As CALNENIX.API.Core.CodePropertyInfo
        Dim pQueryCustomerField As CALNENIX.API.Core.StringValuePropertyInfo
        Dim piQueryCategory As CALNENIX.API.Core.ObjectValuePropertyInfo

        Dim pQueryCategoryField As CALNENIX.API.Core.ObjectValuePropertyInfo
        Dim pQueryCategoryCode As CALNENIX.API.Core.ObjectValuePropertyInfo
        Dim pQueryCategoryValue As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pListQuerySql As CALNENIX.API.Core.StringValuePropertyInfo
        Dim pRefreshCategoryNameList As CALNENIX.API.Core.BooleanValuePropertyInfo


        ' AttendanceListName is required, limited to 50 characters and searchable, and it is the
        ' column Fill filters on.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo
        With pi
            .Name = "AttendanceListName"
            .ColumnName = "ATTENDANCE_LIST_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "List Name"
            .Description = "Attendance List Name"
            .IsValueType = True
            .IsRequired = True
            ' It is the only property in this schema with a KeyPosition.
            .KeyPosition = 3
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "MEDIUM_DESCRIPTION"
            .IsAvailableforAdvancedSearch = True
        End With
        Schema.Add(pi)


        pi = New CALNENIX.API.Core.StringValuePropertyInfo
        With pi
            .Name = "ListOwner"
            .ColumnName = "LIST_OWNER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "List Owner"
            .Description = "List Owner"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' Owner values, like the added-by and changed-by user IDs, are forced to upper case
            ' and limited to 20 characters.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pi)

        ' Optional query name, up to 30 characters, sharing the TABLE_VIEW_NAME type reference
        ' with QueryCustomerField.
        pi = New CALNENIX.API.Core.StringValuePropertyInfo
        With pi
            .Name = "ListQueryName"
            .ColumnName = "LIST_QUERY_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "List Query Name"
            .Description = "List Query Name"
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        Schema.Add(pi)

        ' Optional and not required, like ListQueryName; both are capped at 30 characters.
        pQueryCustomerField = New CALNENIX.API.Core.StringValuePropertyInfo
        With pQueryCustomerField
            .Name = "QueryCustomerField"
            .ColumnName = "QUERY_CUSTOMER_FIELD"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Query Customer Field"
            .Description = "Query Customer Field"
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        Schema.Add(pQueryCustomerField)

        ' Free-text comments allow up to 2000 characters, the largest limit in this schema.
        pComments = New CALNENIX.API.Core.StringValuePropertyInfo
        With pComments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "Comments"
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(pComments)

        pAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With pAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated once when the schema is built, so the default is the date of
            ' schema initialisation, not the date each item is added.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "datetime"
        End With
        Schema.Add(pAddedOn)

        ' AddedBy is required, while ChangedBy and ChangedOn are optional, so a record never
        ' modified can leave them empty.
        pAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With pAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pAddedBy)

        pChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo
        With pChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "datetime"
        End With
        Schema.Add(pChangedOn)

        pChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo
        With pChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pChangedBy)

        ' ConcurrencyId is required and defaults to 0, with an allowed range of -999999999999 to
        ' 999999999999.
        pConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(pConcurrencyId)

        ' A code property whose allowed values are drawn from the FND_ATT_CREATION_METHOD code
        ' type; it is required and available in advanced search.
        pCreationMethodCode = New CALNENIX.API.Core.CodePropertyInfo
        With pCreationMethodCode
            .Name = "CreationMethodCode"
            .ColumnName = "CREATION_METHOD_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Creation Method "
            .Description = "Creation Method Code"
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
            ' The lookup is driven by a single Type parameter naming the code table.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "FND_ATT_CREATION_METHOD", False))
        End With
        Schema.Add(pCreationMethodCode)


        ' From here on no ColumnName is set, so these properties have no column mapping in
        ' FND_EVENT_INVITE_LIST; the descriptions call them transient.
        piQueryCategory = New CALNENIX.API.Core.ObjectValuePropertyInfo
        With piQueryCategory
            .Name = "QueryCategoryName"
            ' This and the next two properties are typed as ICodeList, so they hold a list object
            ' rather than a single scalar value.
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "QueryCategoryName"
            ' Left with an empty description, as is QueryCategoryField below.
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(piQueryCategory)

        pQueryCategoryField = New CALNENIX.API.Core.ObjectValuePropertyInfo
        With pQueryCategoryField
            .Name = "QueryCategoryField"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "QueryCategoryField"
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(pQueryCategoryField)

        pQueryCategoryCode = New CALNENIX.API.Core.ObjectValuePropertyInfo
        With pQueryCategoryCode
            .Name = "QueryCategoryCode"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ' QueryCategoryCode and QueryCategoryValue share the caption Category; they are told
            ' apart only by Name.
            .Caption = "Category"
            .Description = "This transient property displays the query category code."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(pQueryCategoryCode)

        pQueryCategoryValue = New CALNENIX.API.Core.StringValuePropertyInfo
        With pQueryCategoryValue
            .Name = "QueryCategoryValue"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Category"
            .Description = "This transient property displays the value of the category."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(pQueryCategoryValue)

        ' Holds the list's SQL query text as a transient string with no length limit set.
        pListQuerySql = New CALNENIX.API.Core.StringValuePropertyInfo
        With pListQuerySql
            .Name = "ListQuerySql"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "List Sql"
            .Description = "This transient property displays the SQL list query."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(pListQuerySql)

        ' A Boolean flag property; its description ties it to refreshing the category name list
        ' for the selected query category value.
        pRefreshCategoryNameList = New CALNENIX.API.Core.BooleanValuePropertyInfo
        With pRefreshCategoryNameList
            .Name = "RefreshCategoryNameList"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Refresh Category Name List"
            .Description = "Property which provides a way to refresh the Category Name List for the selected Query Category Value"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadAddChange
        End With
        Schema.Add(pRefreshCategoryNameList)


        ' Registration happens only after every property is added, so the schema is complete when
        ' it enters the collection's Schemas.
        Me.Schemas.Add(Schema)
    End Sub
    #End Region

    #Region "Static XXX Functions"
    ''' <summary>
    ''' Returns property descriptors for the item type rather than the collection, so binding tools
    ''' can build columns without an item instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Type As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventInviteList))

        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found too.
        Dim Method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If IsNothing(Method) Then
            ' With no such static method, standard reflection over the concrete item type supplies
            ' the descriptors.
            Return TypeDescriptor.GetProperties(Type)
        Else
            ' The static method is invoked with no target and no arguments, so it must be
            ' parameterless and return a PropertyDescriptorCollection for the cast to succeed.
            Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
    #End Region

End Class

End Namespace
