' Manages a bindable collection of order product question answer records and describes how each
' record maps onto the ORD_PRODUCT_QUESTION_ANSWER table. InitializeClass sets the collection name
' and namespace and resolves the list and item types from their interfaces. InitializeSchema then
' builds one Schema from those settings: an entry for each column-backed property plus a
' relationship to the answered question. That schema is registered in Schemas. Fill, Add, AddNew,
' CreateNew and Remove are typed wrappers over BusinessObjectCollection. The shared
' PropertyDescriptors hands descriptor lookup to the item type, so collection and item report the
' same columns.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace OrderInfo
    ''' <summary>
    ''' Bindable and ListBindable mark the collection as a data-binding source, and Serializable
    ''' works together with the SerializationInfo constructor below.
    ''' </summary>
    <Serializable(),
        Bindable(True),
        ListBindable(True),
        Description("A collection of Order Product Question Answer objects")>
    Public Class OrderProductQuestionAnswers
        Inherits BusinessObjectCollection
        Implements IOrderProductQuestionAnswers

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswers">Order Product Question Answer</see> collection. 
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswers">Order Product Question Answer</see> collection. 
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                       ByVal OrgUnitId As String)

            ' The organization and organization unit ids go straight to the base collection;
            ' nothing in this class reads them.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Builds a collection owned by ParentObject under the given name. InitializeClass replaces
        ''' the name only when it is empty, so a non-empty name supplied here survives.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, needed alongside the Serializable attribute so a serialized
        ''' collection can be rebuilt; all state is restored by the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo,
                       ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Class Properties "

        ''' <summary>
        ''' Returns an Order Product Question Answer object at the specified index.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IOrderProductQuestionAnswer Implements IOrderProductQuestionAnswers.Item
            Get
                ' An index outside the list returns Nothing rather than throwing. For example,
                ' with 3 items, indexes 0 to 2 return an answer, while 3 or -1 return Nothing.
                ' Both comparisons are evaluated because And does not short-circuit, which is
                ' harmless for plain integer tests.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast needs the stored object to implement IOrderProductQuestionAnswer;
                    ' an item of another type would raise InvalidCastException instead of
                    ' returning Nothing.
                    Return DirectCast(MyBase.Item(nIndex), IOrderProductQuestionAnswer)
                End If
                Return Nothing
            End Get
        End Property
#End Region

#Region " Class Methods "
        ''' <summary>
        ''' Sets up identity and types for the collection. InitializeSchema reads _ListInterface, so
        ''' this must have run before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A default name is applied only when none was given, so a name passed to the
            ' constructor is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderProductQuestionAnswers"
            End If

            CALNENIXNamespace = NamespaceEnum.OrderInfo

            _ListInterface = GetType(IOrderProductQuestionAnswers)
            ' The list and item types come from App.GetAPITypeForInterface rather than being named
            ' directly here. Whatever concrete type App maps each interface to is the one the
            ' collection works with.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IOrderProductQuestionAnswer)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Fills a collection of Order Product Question Answer objects based on the specified query string.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderProductQuestionAnswerId As Long) Implements IOrderProductQuestionAnswers.Fill
            ' Clearing the filter first makes the fill select by this id alone. Without it,
            ' criteria left from an earlier fill would be combined with the new one.
            Filter.Reset()

            ' The key is passed as text, for example 42 becomes "42".
            Filter.Add("OrderProductQuestionAnswerId", CStr(OrderProductQuestionAnswerId))

            ' The parameterless base Fill runs the query using the filter just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing <see cref="IOrderProductQuestionAnswer">Order Product Question Answer</see> object to a
        ''' collection of <see cref="IOrderProductQuestionAnswers">Order Product Question Answers</see>.
        ''' </summary>
        ''' <returns>The ordinal position of the Order Product Question Answer in the collection</returns>
        Public Function Add(ByVal Item As IOrderProductQuestionAnswer) As Integer Implements IOrderProductQuestionAnswers.Add
            ' The returned position is computed as Count - 1, treating the added item as the last
            ' one. For example, a collection holding 2 items returns 2 after this add.
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Adds a new <see cref="IOrderProductQuestionAnswer">Order Product Question Answer</see> object to a
        ''' collection of <see cref="IOrderProductQuestionAnswers">Order Product Question Answers</see>.
        ''' </summary>
        Public Overloads Function AddNew() As IOrderProductQuestionAnswer Implements IOrderProductQuestionAnswers.AddNew
            ' Casting to BindingList(Of IBusinessObject) reaches the binding-list AddNew. A bare
            ' AddNew() here would call this same overload again and recurse.
            Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), IOrderProductQuestionAnswer)
        End Function

        ''' <summary>
        ''' Creates a new <see cref="IOrderProductQuestionAnswer">Order Product Question Answer</see> object.
        ''' </summary>
        ''' <returns></returns>
        Public Overloads Function CreateNew() As IOrderProductQuestionAnswer Implements IOrderProductQuestionAnswers.CreateNew
            ' The object comes from the base factory and is flagged as new before being returned.
            ' CType fails if the configured item type does not implement
            ' IOrderProductQuestionAnswer.
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, IOrderProductQuestionAnswer)
        End Function

        ''' <summary>
        ''' Marks the specified <see cref="IOrderProductQuestionAnswer">Order Product Question Answer</see> object for deletion from the repository.
        ''' </summary>
        ''' <param name="Item">A reference to the Order Product Question Answer object.</param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As IOrderProductQuestionAnswer) Implements IOrderProductQuestionAnswers.Remove
            ' Removal is handed entirely to the base collection. According to the summary, the
            ' item is marked for deletion from the repository rather than being erased at once.
            MyBase.Remove(Item)
        End Sub
        ''' <summary>
        ''' Builds the column map in a fixed pattern: create a property info, configure it, then add
        ''' it to the schema. The thirteen value properties are added in the same order as the
        ''' propNames list that the item's PropertyDescriptors sorts by.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema
            Dim propInfo As IPropertyInfoList

            schema = New Schema
            ' _ListInterface is set in InitializeClass; if that has not run, FullName is read from
            ' Nothing and a NullReferenceException is raised.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Order Product Question Answer"
            schema.TableName = "ORD_PRODUCT_QUESTION_ANSWER"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim answerIdInfo As New LongValuePropertyInfo
            With answerIdInfo
                .Name = "OrderProductQuestionAnswerId"
                .ColumnName = "ORD_PRODUCT_QUESTION_ANSWER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Order Product Question Answer Id"
                .Description = "This value property displays the Order Product Question Answer Id."
                .IsValueType = True
                ' The key is auto-numbered with the number generated upfront, and it is read-only
                ' on update. It is the first and only key part, limited to 0 through 999999999999.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BIGINT"
                ' The schema is reached through its IPropertyInfoList interface so the property
                ' entries can be added to it.
                propInfo = schema
                propInfo.Add(CType(answerIdInfo, IPropertyInfo))
            End With

            Dim questionIdInfo As New LongValuePropertyInfo
            With questionIdInfo
                .Name = "OrderProductQuestionId"
                .ColumnName = "ORD_PRODUCT_QUESTION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Order Product Question Id"
                .Description = "This value property displays the Order Product Question Id."
                .IsValueType = True
                ' Required because the relationship defined further down joins on this value to
                ' find the answered question.
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BIGINT"
                propInfo = schema
                propInfo.Add(CType(questionIdInfo, IPropertyInfo))
            End With

            Dim masterCustomerIdInfo As New StringValuePropertyInfo
            With masterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Master Customer Id"
                .Description = "This value property displays the Master Customer Id."
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from the runtime customer id length setting. The value
                ' is set up for left padding with "0" and no prefix.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.None
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                propInfo = schema
                propInfo.Add(CType(masterCustomerIdInfo, IPropertyInfo))
            End With

            Dim subCustomerIdInfo As New IntegerValuePropertyInfo
            With subCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the Sub Customer Id."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                ' Sub customer ids are limited to 0 through 999.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
                propInfo = schema
                propInfo.Add(CType(subCustomerIdInfo, IPropertyInfo))
            End With

            Dim registrantIdInfo As New LongValuePropertyInfo
            With registrantIdInfo
                .Name = "FundRaisingEventRegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Fund Raising Event Registrant Id"
                .Description = "This value property displays the Fund Raising Event Registrant Id."
                .IsValueType = True
                ' Unlike the key, question and customer fields, the registrant id is not marked
                ' required.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BIGINT"
                propInfo = schema
                propInfo.Add(CType(registrantIdInfo, IPropertyInfo))
            End With

            Dim orderNumberInfo As New StringValuePropertyInfo
            With orderNumberInfo
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Order Number"
                .Description = "This value property displays the Order Number."
                .IsValueType = True
                ' Order numbers allow 10 characters and use left zero padding like the customer
                ' id. They differ in carrying the prefix "1" where the customer id has none.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
                propInfo = schema
                propInfo.Add(CType(orderNumberInfo, IPropertyInfo))
            End With

            Dim orderLineNumberInfo As New IntegerValuePropertyInfo
            With orderLineNumberInfo
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Order Line Number"
                .Description = "This value property displays the Order Line Number."
                .IsValueType = True
                .MinValue = 0
                ' Order line numbers share the 0 to 999 range used for sub customer ids, and the
                ' field is not marked required.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
                propInfo = schema
                propInfo.Add(CType(orderLineNumberInfo, IPropertyInfo))
            End With

            Dim answerInfo As New StringValuePropertyInfo
            With answerInfo
                .Name = "Answer"
                .ColumnName = "ANSWER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Answer"
                .Description = "This value property displays the Answer."
                .IsValueType = True
                ' Answers may be up to 2000 characters.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                propInfo = schema
                propInfo.Add(CType(answerInfo, IPropertyInfo))
            End With

            Dim addedByInfo As New StringValuePropertyInfo
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required while ChangedBy is not. All four audit fields are read-only
                ' properties on the item class.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"

                propInfo = schema
                propInfo.Add(CType(addedByInfo, IPropertyInfo))
            End With

            Dim addedOnInfo As New DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated when this schema is built, so the default is that day's
                ' date rather than the date each record is created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
                propInfo = schema
                propInfo.Add(CType(addedOnInfo, IPropertyInfo))
            End With

            Dim changedByInfo As New StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.None
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"

                propInfo = schema
                propInfo.Add(CType(changedByInfo, IPropertyInfo))
            End With

            Dim changedOnInfo As New DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"

                propInfo = schema
                propInfo.Add(CType(changedOnInfo, IPropertyInfo))
            End With

            Dim concurrencyIdInfo As New LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' The concurrency id defaults to 0. Its range is symmetric and allows negatives,
                ' from -999999999999 to 999999999999.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"

                propInfo = schema
                propInfo.Add(CType(concurrencyIdInfo, IPropertyInfo))
            End With

            ' A relationship property rather than a column: it links each answer to zero or one
            ' question in IOrderProductQuestions. The link matches OrderProductQuestionId on both
            ' sides with Locked propagation, and the item exposes it as OrderProductQuestionInfo.
            Dim questionInfo As New ListPropertyInfo
            With questionInfo
                .Name = "OrderProductQuestionInfo"
                .Type = GetType(IOrderProductQuestion)
                .PropertyType = PropertyTypeEnum.Relationship
                .Caption = "Order Product Question Info"
                .Description = "This list property displays the Order Product Question Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IOrderProductQuestions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrderProductQuestionId", "OrderProductQuestionId", True, ValuePropogationFlags.Locked))
                .Relationship.RelationshipType = RelationshipTypeEnum.Database
                .AccessModifier = AccessModifiers.Public

                propInfo = schema
                propInfo.Add(CType(questionInfo, IPropertyInfo))
            End With

            ' The schema takes effect only once it is added to Schemas.
            Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Returns the item type's property descriptors so a bound list shows the same columns as a
        ''' single record. It looks for a public shared PropertyDescriptors method on the resolved
        ''' item type and invokes it with no instance and no arguments. For
        ''' OrderProductQuestionAnswer, that method returns the bindable properties sorted into its
        ''' fixed order.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim apiType As Type
            Dim method As Reflection.MethodInfo

            apiType = App.GetAPITypeForInterface(GetType(IOrderProductQuestionAnswer))

            ' FlattenHierarchy lets a shared PropertyDescriptors declared on a base class be found
            ' when the resolved type does not declare its own.
            method = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If method Is Nothing Then
                ' Fallback when no such method exists: all of the type's properties, with no
                ' Bindable filter and no custom order.
                Return TypeDescriptor.GetProperties(apiType)
            End If

            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function
#End Region

    End Class
End Namespace
