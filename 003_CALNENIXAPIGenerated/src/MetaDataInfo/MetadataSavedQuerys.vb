' Holds a list of saved query objects and describes how they map to the META_SAVED_QUERY table.
' InitializeClass sets the list and item interface/type pairs. InitializeSchema builds one schema
' with a property entry per column and a Details list linked to the detail collection through
' QueryName. Fill(QueryName) narrows loading to one query by rebuilding the filter before calling
' the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap base collection
' calls and expose IMetadataSavedQuery instead of the base item type.
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace MetaDataInfo

    ''' <summary>
    ''' A collection of MetadataSavedQuery objects.
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Description("A collection of MetadataSavedQuery objects.")> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    Public Class MetadataSavedQuerys
        Inherits Core.BusinessObjectCollection
        Implements IMetadataSavedQuerys

#Region " Static Interface "

        ''' <summary>
        ''' Lets data binding get the columns of the item type rather than of the list. It resolves
        ''' the concrete type behind IMetadataSavedQuery and looks for a public static
        ''' PropertyDescriptors function on it. If that function exists, its filtered, ordered set
        ''' is returned. Otherwise the plain TypeDescriptor properties of that type are returned.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim method As Reflection.MethodInfo
            Dim t As Type = App.GetAPITypeForInterface(GetType(IMetadataSavedQuery))

            ' FlattenHierarchy is included so that a public static PropertyDescriptors declared on
            ' a base class of the item type is also found, not only one declared on the type
            ' itself.
            method = t.GetMethod("PropertyDescriptors", _
                                     Reflection.BindingFlags.Static Or _
                                     Reflection.BindingFlags.Public Or _
                                     Reflection.BindingFlags.FlattenHierarchy)

            ' With no such static function, every property TypeDescriptor reports for the item
            ' type is returned, with no bindable filter or ordering applied.
            If method Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The target is Nothing because the method is static, and the argument array is
                ' Nothing because it is called with no parameters. The Object result is converted
                ' to PropertyDescriptorCollection on return.
                Return method.Invoke(Nothing, Nothing)
            End If

        End Function

#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Creates a new instance of MetadataSavedQuerys
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Creates a new instance of MetadataSavedQuerys
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            ' OrgId and OrgUnitId are passed straight to the base constructor; nothing in this
            ' class reads them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Creates a new instance of MetadataSavedQuerys
        ''' </summary>
        ''' <param name="Name">The name of this collection instance</param>
        ''' <param name="ParentObject">The parent of this collection instance</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Deserialize MetadataSavedQuerys
        ''' </summary>
        ''' <param name="info">Serialization information describing the serialized object</param>
        ''' <param name="context">Identifies the source and destination of the serialized information</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#End Region

#Region "Public Member Functions"

        ''' <summary>
        ''' Initialize class constants/variables
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' invoke general initialization code
            If Me.Name.Length = 0 Then Me.Name = "MetadataSavedQuerys" 'default name
            ' The line above only assigns the default name when Name is empty, so a non-empty name
            ' set earlier is kept.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MetadataInfo

            ' Concrete types are looked up from the interfaces through App.GetAPITypeForInterface
            ' rather than fixed here. The list type and the item type are resolved the same way.
            _ListInterface = GetType(IMetadataSavedQuerys)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' PropertyDescriptors resolves the same item interface, so binding columns and the
            ' item type created by this collection come from one lookup.
            _ItemInterface = GetType(IMetadataSavedQuery)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub


        ''' <summary>
        ''' Specifies read-only access to MetadataSavedQuerys
        ''' </summary>
        ''' <param name="nIndex">Specifies the index of the MetadataSavedQuery to be retrieved</param>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IMetadataSavedQuery Implements IMetadataSavedQuerys.Item
            Get
                ' check the index range
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' Only indexes from 0 to Count - 1 reach the base indexer. For example, with 3
                    ' items, index 3 or -1 returns Nothing instead of raising an error. Both
                    ' comparisons are always evaluated because the condition uses And, not
                    ' AndAlso.
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Reset must come before Add so that criteria from an earlier fill do not combine with the
        ''' new one. Afterwards the filter holds exactly one QueryName condition when the
        ''' parameterless Fill runs. That Fill uses the filter left in place, so the QueryName
        ''' condition stays set after this call returns.
        ''' </summary>
        Overridable Overloads Sub Fill(ByVal QueryName As String)

            Filter.Reset()
            Filter.Add("QueryName", QueryName)
            Fill()
        End Sub

        ''' <summary>
        ''' Adds the specified Item to the collection
        ''' </summary>
        ''' <param name="Item">The Item to be added to the collection</param>
        ''' <returns>The index of the added Item</returns>
        Public Overloads Function Add(ByVal Item As IMetadataSavedQuery) As Integer Implements IMetadataSavedQuerys.Add
            ' The returned index is Count - 1 after the add. It matches the new item only when the
            ' base Add appends at the end. For example, a list of 2 returns 2.
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creates a new Item and adds the Item to the collection
        ''' </summary>
        ''' <returns>The new Item that was added to the collection</returns>
        Overloads Function AddNew() As IMetadataSavedQuery Implements IMetadataSavedQuerys.AddNew
            ' The base AddNew result is returned as IMetadataSavedQuery; creating and adding the
            ' item are both left to the base.
            Return MyBase.AddNew
        End Function


        ''' <summary>
        ''' Creates a new Item but does not add it to the list.
        ''' </summary>
        ''' <returns>The new Item instance</returns>
        ''' <remarks>Use this function instead of AddNew() when you want to perform some
        ''' initialization on the Item (such as set some properties) before you add it to 
        ''' the collection.  In which case, you will need to call the Add() function to add
        ''' the object to the collection</remarks> 

        Overloads Function CreateNew() As IMetadataSavedQuery Implements IMetadataSavedQuerys.CreateNew
            ' Unlike AddNew, the item built here is not in the collection. Callers set its
            ' properties first and then pass it to Add, otherwise it is never part of the list.
            Dim xItem As IBusinessObject

            'Use base method
            xItem = MyBase.BaseCreateNew

            'Mark as new object for scenario where there are dependencies
            'during initialization (defaulting) that need to know it is a 
            'new instance
            xItem.IsNewObjectFlag = True

            ' IsNewObjectFlag is already True when the caller receives the item, before any
            ' property is set.
            Return xItem
        End Function


        ''' <summary>
        ''' Removes the specified Item from the collection
        ''' </summary>
        ''' <param name="Item">The Item to be removed from the collection</param>
        Public Overloads Sub Remove(ByVal Item As IMetadataSavedQuery) Implements IMetadataSavedQuerys.Remove
            ' Removal is delegated unchanged; the typed parameter only restricts callers to
            ' IMetadataSavedQuery items.
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Initializes the metadata schema describing the 
        ''' <see cref="T:CALNENIX.API.Generated.MetaDataInfo.MetadataSavedQuerys">MetadataSavedQuerys</see> class
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Builds the whole table description in one pass. Each column gets a typed property
            ' info object that is configured and added to one schema, and the schema itself is
            ' registered at the end. Every property here is given the ReadOnly access modifier.
            Dim addedByInfo As Core.StringValuePropertyInfo
            Dim addedOnInfo As Core.DateValuePropertyInfo
            Dim boParentFolderInfo As Core.StringValuePropertyInfo
            Dim boQueryNameInfo As Core.StringValuePropertyInfo
            Dim changedByInfo As Core.StringValuePropertyInfo
            Dim changedOnInfo As Core.DateValuePropertyInfo
            Dim concurrencyIdInfo As Core.LongValuePropertyInfo
            Dim descriptionInfo As Core.StringValuePropertyInfo
            Dim detailsInfo As Core.ListPropertyInfo
            Dim generatedSqlInfo As Core.StringValuePropertyInfo
            Dim Schema As ISchema
            Dim queryCategoryCodeInfo As Core.StringValuePropertyInfo
            Dim queryNameInfo As Core.StringValuePropertyInfo
            Dim viewNameInfo As Core.StringValuePropertyInfo

            'create a new method schema to define a list object of the given interface
            Schema = New Core.Schema
            ' The schema is named after the list interface's full name and bound to the
            ' META_SAVED_QUERY table, declared as a table rather than another database object
            ' type.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Metadata Saved Query"
            Schema.TableName = "META_SAVED_QUERY"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' QueryName is the only property with a KeyPosition, so it is the single key column.
            ' It is required and limited to 30 characters. The Details relationship below joins on
            ' this same value.
            queryNameInfo = New Core.StringValuePropertyInfo
            With queryNameInfo
                .Name = "QueryName"
                .ColumnName = "QUERY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Query Name"
                .Description = "This value property displays the name of the query."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 30
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(queryNameInfo)

            ' ViewName shares QueryName's TABLE_VIEW_NAME type reference and 30-character limit,
            ' but it is not required and has no key position.
            viewNameInfo = New Core.StringValuePropertyInfo
            With viewNameInfo
                .Name = "ViewName"
                .ColumnName = "VIEW_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "View Name"
                .Description = "This value property displays the name of the view."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(viewNameInfo)

            ' Description allows up to 255 characters and uses the LONG_DESCRIPTION type
            ' reference.
            descriptionInfo = New Core.StringValuePropertyInfo
            With descriptionInfo
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(descriptionInfo)

            ' GeneratedSql is required, but no MaxLength is set, unlike the other length-limited
            ' string columns.
            generatedSqlInfo = New Core.StringValuePropertyInfo
            With generatedSqlInfo
                .Name = "GeneratedSql"
                .ColumnName = "GENERATED_SQL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Generated SQL"
                .Description = "This value property displays the SQL code that was generated."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(generatedSqlInfo)

            ' The four audit columns map to ADDOPER, ADDDATE, MODOPER and MODDATE. Of these, only
            ' AddedBy is marked required. Both user-ID columns are limited to 20 characters with
            ' upper-case capitalization.
            addedByInfo = New Core.StringValuePropertyInfo
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(addedByInfo)

            addedOnInfo = New Core.DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(addedOnInfo)

            changedByInfo = New Core.StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(changedByInfo)

            changedOnInfo = New Core.DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(changedOnInfo)

            ' ConcurrencyId is the only Long column. Its declared range runs from 0 up to
            ' 999999999999, a twelve-digit maximum.
            concurrencyIdInfo = New Core.LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(concurrencyIdInfo)

            ' QueryCategoryCode is required and upper-cased, like the user IDs. No MaxLength is
            ' set, and it uses the CODE_CODE type reference.
            queryCategoryCodeInfo = New Core.StringValuePropertyInfo
            With queryCategoryCodeInfo
                .Name = "QueryCategoryCode"
                .ColumnName = "QUERY_CATEGORY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Query Category"
                .Description = "This value property displays the query's category."
                .IsValueType = True
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(queryCategoryCodeInfo)

            ' BOQueryName is optional and limited to 150 characters. BOParentFolder, the next
            ' property, has no length limit at all.
            boQueryNameInfo = New Core.StringValuePropertyInfo
            With boQueryNameInfo
                .Name = "BOQueryName"
                .ColumnName = "BO_QUERY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "BO Query Name"
                .Description = "Identifies the BO Query Name"
                .IsValueType = True
                .MaxLength = 150
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(boQueryNameInfo)

            boParentFolderInfo = New Core.StringValuePropertyInfo
            With boParentFolderInfo
                .Name = "BOParentFolder"
                .ColumnName = "BO_PARENT_FOLDER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "BO Parent Folder"
                .Description = "Identifies the BO Parent Folder"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(boParentFolderInfo)

            'add the list object to this schema
            detailsInfo = New Core.ListPropertyInfo
            ' Details is the only list property; all others are value columns. It links one saved
            ' query to many detail items through IMetadataSavedQueryDetails. The relationship pair
            ' matches QueryName on this side to QueryName on the detail side, with propagation
            ' flag Once. MinOccurs and MaxOccurs are both set to 0.
            With detailsInfo
                .Name = "Details"
                .Type = GetType(IMetadataSavedQueryDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the details of the query."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMetadataSavedQueryDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("QueryName", "QueryName", True, ValuePropogationFlags.Once))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.ReadOnly
            End With
            Schema.Add(detailsInfo)

            ' The schema is added to Schemas only after every property, including the Details
            ' relationship, has been added to it.
            Me.Schemas.Add(Schema)

        End Sub

#End Region

    End Class

End Namespace
