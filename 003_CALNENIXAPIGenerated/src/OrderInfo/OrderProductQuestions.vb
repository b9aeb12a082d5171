' Defines a data-bound collection of order product question business objects on top of the shared
' business object collection base. InitializeClass sets the collection's name and namespace and
' records the list and item interfaces, resolving the concrete type behind each through the
' application. InitializeSchema reads the stored list interface, so it depends on InitializeClass
' having run first. It builds one schema that maps the ORD_PRODUCT_QUESTION table's columns to
' value properties, code properties, and relationship lists to fund raising, product, option and
' answer collections. Callers load rows through Fill with an id filter, and add, create or remove
' items through typed wrappers that cast to and from the base business object interface.
Imports System.Reflection
Namespace OrderInfo
    
    ''' <summary>
    ''' Serializable lets instances go through .NET serialization, which relies on the serialization
    ''' constructor below. ListBindable and Bindable mark the collection for data binding in
    ''' component designers.
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.DescriptionAttribute("A collection of Order Product Question objects"), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    Public Class OrderProductQuestions
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderProductQuestions

        ''' <summary>
        ''' Has an empty body, so only the base class's parameterless constructor runs, which Visual
        ''' Basic calls implicitly.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Creates the collection scoped to an organisation and organisation unit. Both ids are
        ''' passed to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a name and a parent business object. A non-empty name here
        ''' survives InitializeClass, which only sets the default name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor needed by the Serializable attribute. All restoring of state
        ''' is left to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Sets the identity the base collection works from: its name, its namespace, and the
        ''' interface and concrete type of both the list and its items. The stored list interface is
        ''' read again by InitializeSchema to name the schema.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name given to the Name and parent constructor
            ' is kept.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderProductQuestions"
            End If

            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo

            Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestions)
            ' The concrete collection type is looked up from the interface rather than fixed to
            ' this class, so the application decides which implementation answers for the
            ' interface.
            Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestion)
            ' Items are resolved the same way. The item interface is also what PropertyDescriptors
            ' resolves on its own, without an instance.
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

        ''' <summary>
        ''' Typed indexer over the base items. An index outside the list returns Nothing rather than
        ''' throwing. For example, with three items, indexes 0 to 2 return an item, while 3 or -1
        ''' return Nothing, so callers must check for Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderProductQuestion
            Get
                ' Both bounds are tested with And, so both comparisons are evaluated. With no
                ' items, every index fails the upper bound and Nothing comes back.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to the question interface. This works because the item
                    ' type set in InitializeClass is resolved from that interface.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderProductQuestion)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads the collection with the rows matching one question id, through the shared filter
        ''' and the parameterless base Fill.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderProductQuestionId As Long)

            ' The filter is cleared first so that criteria from an earlier Fill do not combine
            ' with the new id.
            Filter.Reset()
            ' The filter takes text values, so the id is converted with CStr. For example, 42 is
            ' added as "42" under the property name OrderProductQuestionId, which matches the Name
            ' given to the key property in InitializeSchema.
            Filter.Add("OrderProductQuestionId", CStr(OrderProductQuestionId))
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an existing question through the base Add, after casting it to the base business
        ''' object interface. The return value is the position of the last item once the add is
        ''' done.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestion) As Integer Implements CALNENIX.API.OrderInfo.IOrderProductQuestions.Add
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' The index is computed from the count after the add, so it is the last position. For
            ' example, with two items before the add, the result is 2. This equals the new item's
            ' index when the base appends it at the end.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Returns the object produced by the base AddNew, typed as a question. The assignment to
        ''' the function name is the return value, and there is no cast of its own.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderProductQuestion Implements CALNENIX.API.OrderInfo.IOrderProductQuestions.AddNew
            AddNew = MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Builds a question through BaseCreateNew and marks it as new before returning it. Unlike
        ''' AddNew, this method makes no call to the base AddNew.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderProductQuestion Implements CALNENIX.API.OrderInfo.IOrderProductQuestions.CreateNew
            Dim obj As CALNENIX.API.Core.IBusinessObject
            obj = Me.BaseCreateNew
            ' The flag is set before the object reaches the caller, so every object returned from
            ' here reports itself as new.
            obj.IsNewObjectFlag = True

            CreateNew = CType(obj, CALNENIX.API.OrderInfo.IOrderProductQuestion)

            Return CreateNew

        End Function

        ''' <summary>
        ''' Typed wrapper over the base Remove. The question is cast to the base business object
        ''' interface so the base collection can find it.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestion) Implements CALNENIX.API.OrderInfo.IOrderProductQuestions.Remove

            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

        End Sub

        ''' <summary>
        ''' Builds the single schema for this collection: table-level settings first, then one
        ''' property info per mapped column, code or relationship, each added in turn. The schema is
        ''' registered with Schemas only after every property has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
    
            Dim m_Schema As CALNENIX.API.Core.ISchema
            m_Schema = New CALNENIX.API.Core.Schema()

            ' The schema is named after the list interface's full name. This reads the field set
            ' in InitializeClass, so if that field were still Nothing, FullName would raise a
            ' NullReferenceException.
            m_Schema.Name = Me._ListInterface.FullName
            m_Schema.ItemCaption = "Order Product Question"
            m_Schema.TableName = "ORD_PRODUCT_QUESTION"

            'NOTE: Individual TABLES in MSSQL SERVER have been granted rights to our user
            '       - this was done because system table access is denied.
            '       - this list is based on the primary table(s) in the database structure table.
            '       - when you add a table to the database structure list, it must be added to the UI user rights and the API user rights in MSSQL SERVER.
            '       (otherwise the user won't be able to access the properties and their mapped tables.
            m_Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            'List information properties.

            'Value property
            Dim OrderProductQuestionIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            ' Primary key of the table. It is the only property here with a key position, and it
            ' is numbered automatically, with the number generated upfront.
            With OrderProductQuestionIdProperty
                .Name = "OrderProductQuestionId"
                .ColumnName = "ORD_PRODUCT_QUESTION_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Product Question Id"
                .Description = "This value property displays the Order Product Question Id."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' With read-only on update, the id can be set when the record is added but not
                ' changed on later updates.
                .IsReadOnly.OnUpdate = True  'This sets the value to be generated only on add.
                .KeyPosition = 1
                .MinValue = 0
                ' Twelve nines, 999,999,999,999, is far above the Integer limit of 2,147,483,647,
                ' which is why this id and the other BIGINT ids are typed as Long.
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"

            End With

            m_Schema.Add(OrderProductQuestionIdProperty)

            'Value property
            Dim SubsystemProperty As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Required four-character subsystem code, held in uppercase. The code properties
            ' further down filter their lookups with the three-character subsystem "ORD", which
            ' fits this length.
            With SubsystemProperty
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the Subsystem."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"

            End With

            m_Schema.Add(SubsystemProperty)

            'Value property
            Dim SortOrderProperty As New CALNENIX.API.Core.IntegerValuePropertyInfo

            ' Required display ordering value that starts at 0 by default. It is bounded from 0 to
            ' 99999, so five digits at most.
            With SortOrderProperty
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sort Order"
                .Description = "This value property displays the Sort Order."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SORT_ORDER"

            End With

            m_Schema.Add(SortOrderProperty)

            'Value property
            Dim QuestionDescriptionProperty As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Required free-text description. Its limit is 250 characters, while the question text
            ' below allows 255.
            With QuestionDescriptionProperty
                .Name = "QuestionDescription"
                .ColumnName = "QUESTION_DESCRIPTION"
                .Type = GetType(String) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Question Description"
                .Description = "This value property displays the Question Description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 250
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"

            End With

            m_Schema.Add(QuestionDescriptionProperty)

            'Value property
            Dim QuestionTextProperty As New CALNENIX.API.Core.StringValuePropertyInfo

            With QuestionTextProperty
                .Name = "QuestionText"
                .ColumnName = "QUESTION_TEXT"
                .Type = GetType(String) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Question Text"
                .Description = "This value property displays the Question Text."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"

            End With

            m_Schema.Add(QuestionTextProperty)

            'Value property
            Dim RequiredFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo

            ' Optional flag that defaults to False, so a new question is not marked as required
            ' unless it is set.
            With RequiredFlagProperty
                .Name = "RequiredFlag"
                .ColumnName = "REQUIRED_FLAG"
                .Type = GetType(Boolean) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Required"
                .Description = "This value property allows for the setting of the Required flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"

            End With

            m_Schema.Add(RequiredFlagProperty)

            'Value property
            Dim StartDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo

            ' StartDate is required while EndDate below is not, so a question can have a start
            ' without an end.
            With StartDateProperty
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Start Date"
                .Description = "This value property displays the Start Date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With

            m_Schema.Add(StartDateProperty)

            'Value property
            Dim EndDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo

            With EndDateProperty
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the End Date."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With

            m_Schema.Add(EndDateProperty)

            'Value property
            Dim ActiveFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo

            ' Defaults to True, so new questions start out active.
            With ActiveFlagProperty
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = "This value property displays the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"

            End With

            m_Schema.Add(ActiveFlagProperty)

            'Value property
            Dim FundRaisingEventMasterIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            ' These four optional Long ids hold the foreign key values. The relationship lists
            ' near the end of this method pair them by name with the fund raising master, detail
            ' and product, and with the product.
            With FundRaisingEventMasterIdProperty
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Master Id"
                .Description = "This value property displays the Fund Raising Event Master Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"

            End With

            m_Schema.Add(FundRaisingEventMasterIdProperty)

            'Value property
            Dim FundRaisingEventDetailIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            With FundRaisingEventDetailIdProperty
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Detail Id"
                .Description = "This value property displays the Fund Raising Event Detail Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"

            End With

            m_Schema.Add(FundRaisingEventDetailIdProperty)

            'Value property
            Dim FundRaisingEventProductIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            With FundRaisingEventProductIdProperty
                .Name = "FundRaisingEventProductId"
                .ColumnName = "FND_EVENT_PRODUCT_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Product Id"
                .Description = "This value property displays the Fund Raising Event Product Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"

            End With

            m_Schema.Add(FundRaisingEventProductIdProperty)

            'Value property
            Dim ProductIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            ' Same 0 to twelve-nines range as the other ids, but its type reference is NUMERIC_ID
            ' rather than BIGINT.
            With ProductIdProperty
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product Id"
                .Description = "This value property displays the Product Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"

            End With

            m_Schema.Add(ProductIdProperty)

            'Value property
            Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Audit field for the creating user: required, at most 20 characters and held in
            ' uppercase. The matching ChangedBy field below is optional.
            With AddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"

            End With

            m_Schema.Add(AddedByProperty)

            'Value property
            Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo

            With AddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated when this schema is built, not when a record is created.
                ' The default is therefore the date on which InitializeSchema ran.
                .DefaultValue = Date.Today.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With

            m_Schema.Add(AddedOnProperty)

            'Value property
            Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Audit fields for the last change. Neither is required, since a record that has never
            ' been modified has no change data.
            With ChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"

            End With

            m_Schema.Add(ChangedByProperty)

            'Value property
            Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo

            With ChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"

            End With

            m_Schema.Add(ChangedOnProperty)

            'Value property
            Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo

            ' Required concurrency value that defaults to 0. Unlike the ids, its range is
            ' symmetric from -999,999,999,999 to 999,999,999,999, so it accepts negative values.
            With ConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long) 'NOTE: see help for supported types.
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"

            End With

            m_Schema.Add(ConcurrencyIdProperty)

            'Code property
            Dim QuestionCategoryCodeCode As New CALNENIX.API.Core.CodePropertyInfo

            ' Required code looked up with the type "QUESTION_CATEGORY" and the subsystem "ORD".
            ' Both parameters are passed with False as their third argument.
            With QuestionCategoryCodeCode
                .Name = "QuestionCategoryCode"
                .ColumnName = "QUESTION_CATEGORY_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Question Category"
                .Description = "This code property displays the Question Category Code."
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "QUESTION_CATEGORY", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))

            End With

            m_Schema.Add(QuestionCategoryCodeCode)

            'Code property
            Dim QuestionTypeCodeCodeCode As New CALNENIX.API.Core.CodePropertyInfo

            ' Required code using the same lookup pattern as the category, with the type
            ' "QUESTION_TYPE" in the "ORD" subsystem.
            With QuestionTypeCodeCodeCode
                .Name = "QuestionTypeCode"
                .ColumnName = "QUESTION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Question Type"
                .Description = "This code property displays the Question Type Code."
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "QUESTION_TYPE", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))

            End With

            m_Schema.Add(QuestionTypeCodeCodeCode)

            'Code list property
            Dim LinkApproach As New CALNENIX.API.Core.CodePropertyInfo

            ' Required code whose lookup parameters are named "SUBSYSTEM" and "TYPE" in uppercase.
            ' They are given in the opposite order to the two codes above.
            With LinkApproach
                .Name = "LinkApproach"
                .ColumnName = "LINK_APPROACH_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Link Approach"
                .Description = "This code property displays the Link Approach."
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SUBSYSTEM", "ORD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "LINK_APPROACH", False))
            End With

            m_Schema.Add(LinkApproach)

            'Code property
            Dim ResponseDataTypeCodeCode As New CALNENIX.API.Core.CodePropertyInfo

            ' Unlike the other three code properties, the response data type is not marked
            ' required, so a question can be saved without it.
            With ResponseDataTypeCodeCode
                .Name = "ResponseDataType"
                .ColumnName = "RESPONSE_DATA_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Response Data Type"
                .Description = "This code property displays the Response Data Type."
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SUBSYSTEM", "ORD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("TYPE", "RESPONSE_DATA_TYPE", False))
            End With

            m_Schema.Add(ResponseDataTypeCodeCode)

            'Relationship list property
            Dim FundRaisingFunctionInfo As New CALNENIX.API.Core.ListPropertyInfo

            ' Optional reference to one fund raising event master: zero or one occurrences. The
            ' relationship pair links this schema's FundRaisingEventMasterId to the target
            ' property of the same name. Because the link is made by Name strings, renaming the
            ' value property above means changing this pair as well.
            With FundRaisingFunctionInfo
                .Name = "FundRaisingFunctionInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "Fund Raising Function Info"
                .Description = "This list property displays the Fund Raising Function Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(FundRaisingFunctionInfo)

            'Relationship list property
            Dim FundRaisingEventInfo As New CALNENIX.API.Core.ListPropertyInfo

            With FundRaisingEventInfo
                .Name = "FundRaisingEventInfo"
                ' The item type here is the event detail interface. The list name says Event and
                ' the linking value is FundRaisingEventDetailId, so names alone do not show which
                ' table is referenced.
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "FundRaising Event Info"
                .Description = "This list property displays the FundRaising Event Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(FundRaisingEventInfo)

            'Relationship list property
            Dim FundRaisingEventProductInfo As New CALNENIX.API.Core.ListPropertyInfo

            ' Optional reference to one fund raising event product, joined on
            ' FundRaisingEventProductId with zero or one occurrences.
            With FundRaisingEventProductInfo
                .Name = "FundRaisingEventProductInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "FundRaising Event Product Info"
                .Description = "This list property displays the FundRaising Event Product Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventProductId", "FundRaisingEventProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(FundRaisingEventProductInfo)

            'Relationship list property
            Dim ProductInfo As New CALNENIX.API.Core.ListPropertyInfo

            ' Optional reference to one product, joined on ProductId. It uses the same reference
            ' pattern as the fund raising links.
            With ProductInfo
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "Product Info"
                .Description = "This list property displays the Product Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Reference 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(ProductInfo)

            'Relationship list property
            Dim OrderProductQuestionOptions As New CALNENIX.API.Core.ListPropertyInfo

            ' Containment list of options, joined on this question's own key,
            ' OrderProductQuestionId. It is declared with a maximum occurrence of 0, unlike the
            ' answers list below, which uses 1.
            With OrderProductQuestionOptions
                .Name = "OrderProductQuestionOptions"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestionOptions)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "Order Product Question Options"
                .Description = "This list property displays the Order Product Question Options."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestionOptions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderProductQuestionId", "OrderProductQuestionId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Containment 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(OrderProductQuestionOptions)

            'Relationship list property
            Dim OrderProductQuestionAnswers As New CALNENIX.API.Core.ListPropertyInfo

            ' Containment list of answers, joined on OrderProductQuestionId like the options. Its
            ' type is the answers collection interface rather than a single answer.
            With OrderProductQuestionAnswers
                .Name = "OrderProductQuestionAnswers"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestionAnswers)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RelationshipList
                .Caption = "Order Product Question Answers"
                .Description = "This list property displays the Order Product Question Answers."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderProductQuestionAnswers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderProductQuestionId", "OrderProductQuestionId", True, CALNENIX.Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Containment 'containment or reference
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With

            m_Schema.Add(OrderProductQuestionAnswers)

            ' The finished schema is registered only here, after every property has been added to
            ' it.
            Me.Schemas.Add(m_Schema)
        End Sub

        ''' <summary>
        ''' Shared, so binding tools can ask for the item properties without an instance. Shadows
        ''' hides any shared member of the same name in the base. The concrete item type is resolved
        ''' from the item interface, and its own public static PropertyDescriptors is used when one
        ''' exists.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objType As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderProductQuestion))
            ' FlattenHierarchy makes public static methods inherited by the item type count as
            ' well. GetMethod raises AmbiguousMatchException if more than one overload carries
            ' this name.
            Dim method As MethodInfo = objType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' With no such method on the item type, the descriptors come from TypeDescriptor
                ' for the concrete item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' The method is static, so it is invoked with no target and no arguments. This
                ' works only for a parameterless method; one that takes parameters would raise
                ' TargetParameterCountException.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
