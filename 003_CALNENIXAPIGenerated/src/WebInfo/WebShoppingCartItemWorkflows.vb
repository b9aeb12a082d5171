' Holds a list of web-shopping-cart-item workflow objects and supplies the schema that maps their
' ten properties to columns of WEB_SHOPPING_CART_ITEM_WORKFLOW. InitializeClass records the list
' and item interfaces and resolves their concrete API types. InitializeSchema reads
' _ListInterface, which InitializeClass sets, so the class setup has to run first. Fill builds a
' four-field filter and hands off to the base Fill, while Add, AddNew, CreateNew, Remove and the
' indexer wrap base members with typed casts. PropertyDescriptors forwards to the item type, so
' bound lists see the same property order.
Imports CALNENIX.API.Core

Namespace WebInfo
<Serializable(), ComponentModel.Description("A collection of Web Shopping Cart Item Workflow objects"), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
Public Class WebShoppingCartItemWorkflows
    Inherits BusinessObjectCollection
    Implements API.WebInfo.IWebShoppingCartItemWorkflows

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Class Initialization"
    Protected Overrides Sub InitializeClass()
        ' Name is replaced only when its length is zero, so a non-empty name passed to a
        ' constructor is left as it is.
        If Name.Length = 0 Then
            Name = "WebShoppingCartItemWorkflows"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
        _ListInterface = GetType(API.WebInfo.IWebShoppingCartItemWorkflows)
        ' Resolves the concrete type registered for the interface, and _ItemType below is resolved
        ' the same way, so the items the base creates need not be WebShoppingCartItemWorkflow
        ' itself.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.WebInfo.IWebShoppingCartItemWorkflow)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebShoppingCartItemWorkflow
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 3
            ' and -1 both yield Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.WebInfo.IWebShoppingCartItemWorkflow)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "Public Methods"
    Public Overridable Overloads Sub Fill(ByVal WebShoppingCartItemWorkflowId As Long, ByVal WorkflowId As String, ByVal WorkflowName As String, ByVal WebShoppingCartItemId As Long)
        ' Reset comes first so that only the four criteria below apply to this Fill.
        Filter.Reset()
        ' Numeric keys are passed as text, so an id of 42 is added as "42".
        Filter.Add("WebShoppingCartItemWorkflowId", CStr(WebShoppingCartItemWorkflowId))
        Filter.Add("WorkflowId", WorkflowId)
        Filter.Add("WorkflowName", WorkflowName)
        Filter.Add("WebShoppingCartItemId", CStr(WebShoppingCartItemId))
        ' The parameterless base Fill runs the query using the filter just built.
        Fill()
    End Sub

    Public Function Add(ByVal Item As API.WebInfo.IWebShoppingCartItemWorkflow) As Integer Implements API.WebInfo.IWebShoppingCartItemWorkflows.Add
        MyBase.Add(Item)
        ' Reports Count - 1 after the base Add, so adding to a list of two items returns 2.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.WebInfo.IWebShoppingCartItemWorkflow Implements API.WebInfo.IWebShoppingCartItemWorkflows.AddNew
        ' Shadows the base AddNew only to return the typed interface; the object itself comes from
        ' the base.
        Return CType(MyBase.AddNew, API.WebInfo.IWebShoppingCartItemWorkflow)
    End Function

    Public Function CreateNew() As API.WebInfo.IWebShoppingCartItemWorkflow Implements API.WebInfo.IWebShoppingCartItemWorkflows.CreateNew
        Dim newItem As IBusinessObject
        newItem = MyBase.BaseCreateNew
        ' The flag is set here because the object comes from BaseCreateNew; AddNew above sets no
        ' flag itself.
        newItem.IsNewObjectFlag = True
        Return CType(newItem, API.WebInfo.IWebShoppingCartItemWorkflow)
    End Function

    Public Sub Remove(ByVal Item As API.WebInfo.IWebShoppingCartItemWorkflow) Implements API.WebInfo.IWebShoppingCartItemWorkflows.Remove
        MyBase.Remove(Item)
    End Sub
#End Region

#Region "Schema"
    Protected Overrides Sub InitializeSchema()
        Dim schema As ISchema
        schema = New Schema
        ' Reading FullName of _ListInterface needs InitializeClass to have set it; otherwise this
        ' line throws a NullReferenceException.
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Web Shopping Cart Item Workflow"
        schema.TableName = "WEB_SHOPPING_CART_ITEM_WORKFLOW"
        ' CBool("False") parses to False, so the primary search group is turned off.
        schema.UsePrimarySearchGroup = CBool("False")
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim webShoppingCartItemWorkflowIdProperty As New LongValuePropertyInfo
        With webShoppingCartItemWorkflowIdProperty
            .Name = "WebShoppingCartItemWorkflowId"
            .ColumnName = "WEB_SHOPPING_CART_ITEM_WORKFLOW_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Web Shopping Cart Item Workflow Id"
            .Description = "Web Shopping Cart Item Workflow Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            ' This id, WorkflowId, WorkflowName and WebShoppingCartItemId take key positions 1 to
            ' 4.
            .KeyPosition = 1
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(webShoppingCartItemWorkflowIdProperty)

        Dim workflowIdProperty As New StringValuePropertyInfo
        With workflowIdProperty
            .Name = "WorkflowId"
            .ColumnName = "WORKFLOW_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Workflow Id"
            .Description = "Workflow Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Both workflow strings are required and allow at most 50 characters.
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "nvarchar"
        End With
        schema.Add(workflowIdProperty)

        Dim workflowNameProperty As New StringValuePropertyInfo
        With workflowNameProperty
            .Name = "WorkflowName"
            .ColumnName = "WORKFLOW_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Workflow Name"
            .Description = "Workflow Name"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "nvarchar"
        End With
        schema.Add(workflowNameProperty)

        Dim workflowDataProperty As New ObjectValuePropertyInfo
        With workflowDataProperty
            .Name = "WorkflowData"
            .ColumnName = "WORKFLOW_DATA"
            .Type = GetType(Object)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Workflow Data"
            .Description = "Workflow Data"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            ' This is the only Object-typed field; unlike the string fields, it is not required
            ' and has no length limit here.
            .TypeRef = "image"
        End With
        schema.Add(workflowDataProperty)

        Dim addedByProperty As New StringValuePropertyInfo
        With addedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            ' Required and given a default, while the item class gives it no setter; ChangedBy
            ' below has neither a requirement nor a default.
            .DefaultValue = "user_name"
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        schema.Add(addedByProperty)

        Dim addedOnProperty As New DateValuePropertyInfo
        With addedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated when the schema is built, so the default is that day's
            ' date with no time part, not the date of a later insert.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        schema.Add(addedOnProperty)

        Dim changedByProperty As New StringValuePropertyInfo
        With changedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            ' ChangedBy and ChangedOn are not marked required, unlike the two Added fields.
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Proper
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        schema.Add(changedByProperty)

        Dim changedOnProperty As New DateValuePropertyInfo
        With changedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        schema.Add(changedOnProperty)

        Dim concurrencyIdProperty As New LongValuePropertyInfo
        With concurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "Concurrency ID"
            .IsValueType = True
            .MinValue = 0
            ' The upper bound is twelve nines, 999,999,999,999, which fits in a Long.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(concurrencyIdProperty)

        Dim webShoppingCartItemIdProperty As New LongValuePropertyInfo
        With webShoppingCartItemIdProperty
            .Name = "WebShoppingCartItemId"
            .ColumnName = "Web_Shopping_Cart_Item_Id"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Web Shopping Cart Item Id"
            .Description = "Web Shopping Cart Item Id"
            .IsValueType = True
            ' Part of the key at position 4 but, unlike the other key fields, not marked required.
            .KeyPosition = 4
            .AccessModifier = Enumerations.AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(webShoppingCartItemIdProperty)

        ' The finished schema is registered only after all ten properties have been added.
        Schemas.Add(schema)

    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim elementType As System.Type
        Dim mi As System.Reflection.MethodInfo

        elementType = App.GetAPITypeForInterface(GetType(API.WebInfo.IWebShoppingCartItemWorkflow))
        ' FlattenHierarchy lets GetMethod find a public Shared PropertyDescriptors declared on a
        ' base class of the resolved type, such as the one on WebShoppingCartItemWorkflow.
        mi = elementType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Fallback when the item type has no such method: all public properties come back via
            ' TypeDescriptor, without the Bindable filter and not sorted into the fixed order.
            Return System.ComponentModel.TypeDescriptor.GetProperties(elementType)
        Else
            ' Invoked with Nothing as the target because the method is Shared, and with no
            ' arguments.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function


#End Region

End Class
End Namespace
