' Keeps a strongly typed, bindable list of application question answers on top of
' BusinessObjectCollection and describes how each item maps to the APP_QUESTION_ANSWER table.
' InitializeClass sets the collection name and namespace and resolves the list and item types
' through App. InitializeSchema reads _ListInterface, so it depends on InitializeClass having run
' first. Fill by id clears the shared Filter, adds one criterion and loads through the base Fill,
' so any criteria set earlier are discarded. The Item, Add, AddNew, CreateNew and Remove members
' wrap base members with the item interface type, and the shared PropertyDescriptors exposes the
' item type's descriptors for data binding.
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

  ''' <summary>
  ''' A collection of Application Question Answer objects
  ''' </summary>
  <Serializable(),
    System.ComponentModel.ListBindable(True),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.Description("A collection of Application Question Answer objects")>
  Public Class ApplicationQuestionAnswers
    Inherits BusinessObjectCollection
    Implements IApplicationQuestionAnswers

#Region " Object Factory "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation unit ids to the base unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a given name with a parent business object, both handed to the
    ''' base unchanged.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor matching the Serializable attribute; restoring state from info
    ''' and context is left to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Override required for objects collection class "

    ''' <summary>
    ''' Sets the identity and type information that the rest of this class reads: the collection
    ''' name, the namespace, and the list and item interfaces with their concrete types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' A non-empty Name is kept, and only an empty one receives the default collection name.
      If Name.Length = 0 Then Me.Name = "ApplicationQuestionAnswers"
      CALNENIXNamespace = NamespaceEnum.ApplicationInfo

      ' The interfaces are fixed here, but the concrete types come from App's interface-to-type
      ' mapping rather than being named directly.
      _ListInterface = GetType(IApplicationQuestionAnswers)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IApplicationQuestionAnswer)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " IApplicationQuestionAnswers implementation "

    ''' <summary>
    ''' Strongly typed item property
    ''' </summary>
    ''' <param name="nIndex">The index of the item to retrieve</param>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer Implements IApplicationQuestionAnswers.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing. For example, with three
        ' items, indexes -1 and 3 both yield Nothing, so callers must check the result.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer)
        Else
          Return Nothing
        End If
      End Get
    End Property

#Region " Select Functions "

    ''' <summary>
    ''' Loads only the answers whose ApplicationQuestionAnswerId equals the given value. The id is
    ''' passed to the filter as text, so 42 becomes "42". Because Filter.Reset runs first, any
    ''' criteria a caller added beforehand are dropped.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ApplicationQuestionAnswerId As Long) Implements IApplicationQuestionAnswers.Fill

      ' Clear the filter
      Filter.Reset()

      ' Add the filter criteria for the fill
      Filter.Add("ApplicationQuestionAnswerId", CStr(ApplicationQuestionAnswerId))

      ' Load the data
      Fill()

    End Sub

#End Region

    ''' <summary>
    ''' Adds a new ApplicationQuestionAnswer to the end of list
    ''' </summary>
    Public Overloads Function Add(Item As IApplicationQuestionAnswer) As Integer Implements IApplicationQuestionAnswers.Add

      ' Adds through the base collection. The returned position assumes the item lands at the end
      ' of the list.
      MyBase.Add(Item)

      ' Count is read after the add, so the result is the new item's index: adding to an empty
      ' list returns 0.
      Return (Count - 1)

    End Function

    Public Shadows Function AddNew() As IApplicationQuestionAnswer Implements IApplicationQuestionAnswers.AddNew

      ' Casts Me to the BindingList base so its AddNew is called. Calling AddNew on Me would reach
      ' this Shadows method again and recurse.
      Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IApplicationQuestionAnswer)

    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag itself on the
    ''' created object.
    ''' </summary>
    Public Overloads Function CreateNew() As IApplicationQuestionAnswer Implements IApplicationQuestionAnswers.CreateNew
      Dim Result = DirectCast(BaseCreateNew(), CALNENIX.API.Core.IBusinessObject)
      Result.IsNewObjectFlag = True
      Return Result
    End Function

    ''' <summary>
    ''' Typed wrapper that hands the item to the base Remove.
    ''' </summary>
    Public Sub Remove(Item As IApplicationQuestionAnswer)

      MyBase.Remove(Item)

    End Sub

#End Region

#Region " Schema Definition "

    ''' <summary>
    ''' Builds the single schema for this collection. Each value property maps an item property name
    ''' to an APP_QUESTION_ANSWER column with its type, limits and formatting. List properties
    ''' describe lookups into other collections, and properties without a column name carry extra
    ''' values.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim P As ValuePropertyInfo
      Dim RP As ListPropertyInfo

      Dim S As ISchema = New Schema
      ' The schema is keyed by the list interface's full name, so _ListInterface must already be
      ' set by InitializeClass.
      S.Name = _ListInterface.FullName

      With S

        .ItemCaption = "Application Question Answer"
        .TableName = "APP_QUESTION_ANSWER"
        ' CBool("False") evaluates to False, so the primary search group is switched off.
        .UsePrimarySearchGroup = CBool("False")
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' APP_QUESTION_ANSWER_ID
        P = New LongValuePropertyInfo
        With P
          .Name = "ApplicationQuestionAnswerId"
          .ColumnName = "APP_QUESTION_ANSWER_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Application Question Answer Id"
          .Description = "Application Question Answer Id"
          .IsValueType = True
          ' The primary key (KeyPosition 1) is auto-numbered with its number generated upfront, is
          ' required, and becomes read-only on update, so an existing row's id cannot be changed.
          .IsAutoNumbered = True
          .IsNumberGeneratedUpfront = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 1
          ' Limits the id to 0 through 999999999999, the same range the other NUMERIC_ID columns
          ' use.
          CType(P, LongValuePropertyInfo).MinValue = 0
          CType(P, LongValuePropertyInfo).MaxValue = 999999999999
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(P)

        ' APP_QUESTION_ID
        P = New LongValuePropertyInfo
        With P
          .Name = "ApplicationQuestionId"
          .ColumnName = "APP_QUESTION_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Application Question Id"
          .Description = "Application Question Id"
          .IsValueType = True
          ' The question id is required but, unlike the answer id, not auto-numbered and not
          ' read-only on update.
          .IsRequired = True
          CType(P, LongValuePropertyInfo).MinValue = 0
          CType(P, LongValuePropertyInfo).MaxValue = 999999999999
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(P)

        ' QUESTION_RESPONSE_SEQ
        P = New LongValuePropertyInfo
        With P
          .Name = "QuestionResponseSeq"
          .ColumnName = "QUESTION_RESPONSE_SEQ"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Question Response Seq"
          .Description = "Question Response Seq"
          .IsValueType = True
          .IsRequired = True
          ' A new answer's response sequence defaults to 1.
          CType(P, LongValuePropertyInfo).DefaultValue = 1
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "SORT_ORDER"
        End With
        .Add(P)

        ' PRODUCT_ID
        P = New LongValuePropertyInfo
        With P
          .Name = "ProductId"
          .ColumnName = "PRODUCT_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Product Id"
          .Description = "Product Id"
          ' Product id has no IsRequired, so an answer can exist without a product.
          .IsValueType = True
          CType(P, LongValuePropertyInfo).MinValue = 0
          CType(P, LongValuePropertyInfo).MaxValue = 999999999999
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "NUMERIC_ID"

        End With
        .Add(P)

        ' MASTER_CUSTOMER_ID
        P = New StringValuePropertyInfo
        With P
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Master Customer Id"
          .Description = "Master Customer Id"
          .IsValueType = True
          ' The maximum length comes from the runtime parameters rather than a fixed number. The
          ' value is upper-cased and padded on the left with "0", with an empty padding prefix.
          CType(P, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
          CType(P, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          CType(P, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
          CType(P, StringValuePropertyInfo).PaddingCharacter = "0"c
          CType(P, StringValuePropertyInfo).PaddingPrefix = ""
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(P)

        ' SUB_CUSTOMER_ID
        P = New IntegerValuePropertyInfo
        With P
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Sub Customer Id"
          .Description = "Sub Customer Id"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(P)

        ' ORDER_NO
        P = New StringValuePropertyInfo
        With P
          .Name = "OrderNumber"
          .ColumnName = "ORDER_NO"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Order Number"
          .Description = "Order Number"
          .IsValueType = True
          ' The order number allows up to 10 characters, is padded on the left with "0" and uses
          ' "1" as its padding prefix. This differs from the customer id, which has no prefix.
          CType(P, StringValuePropertyInfo).MaxLength = 10
          CType(P, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
          CType(P, StringValuePropertyInfo).PaddingCharacter = "0"c
          CType(P, StringValuePropertyInfo).PaddingPrefix = "1"
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "ORDER_NO"
        End With
        .Add(P)

        ' ORDER_LINE_NO
        P = New DecimalValuePropertyInfo
        With P
          .Name = "OrderLineNumber"
          .ColumnName = "ORDER_LINE_NO"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Order Line Number"
          .Description = "Order Line Number"
          .IsValueType = True
          ' The order line number is a Decimal limited to -999 through 999.
          CType(P, DecimalValuePropertyInfo).MinValue = -999
          CType(P, DecimalValuePropertyInfo).MaxValue = 999
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "numeric"
        End With
        .Add(P)

        ' QUESTION_TEXT
        P = New StringValuePropertyInfo
        With P
          .Name = "QuestionText"
          .ColumnName = "QUESTION_TEXT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Question Text"
          .Description = "Question Text"
          .IsValueType = True
          .IsRequired = True
          ' Question text is required and limited to 255 characters, while the answer text allows
          ' up to 2000 characters and may be left empty.
          CType(P, StringValuePropertyInfo).MaxLength = 255
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(P)

        ' ANSWER_TEXT
        P = New StringValuePropertyInfo
        With P
          .Name = "AnswerText"
          .ColumnName = "ANSWER_TEXT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Answer Text"
          .Description = "Answer Text"
          .IsValueType = True
          CType(P, StringValuePropertyInfo).MaxLength = 2000
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(P)

        ' ANSWER_DATE
        P = New DateValuePropertyInfo
        With P
          .Name = "AnswerDate"
          .ColumnName = "ANSWER_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Answer Date"
          .Description = "Answer Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "datetime"
        End With
        .Add(P)

        ' CUSTOMER_RESPONSE_DATE
        P = New DateValuePropertyInfo
        With P
          .Name = "CustomerResponseDate"
          .ColumnName = "CUSTOMER_RESPONSE_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Customer Response Date"
          .Description = "Customer Response Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "datetime"
        End With
        .Add(P)

        ' ADDOPER
        P = New StringValuePropertyInfo
        With P
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          ' Added-by is required and stored upper-case, up to 20 characters. Changed-by uses the
          ' same rules but is optional.
          .IsRequired = True
          CType(P, StringValuePropertyInfo).MaxLength = 20
          CType(P, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "USER_ID"
        End With
        .Add(P)

        ' ADDDATE
        P = New DateValuePropertyInfo
        With P
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          ' Date.Today is evaluated once, when this schema is built. The default is therefore that
          ' day's date, not the date on which each record is created.
          CType(P, DateValuePropertyInfo).DefaultValue = Date.Today.Date
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "datetime"
        End With
        .Add(P)

        ' MODOPER
        P = New StringValuePropertyInfo
        With P
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          CType(P, StringValuePropertyInfo).MaxLength = 20
          CType(P, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.UpperCase
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "USER_ID"
        End With
        .Add(P)

        ' MODDATE
        P = New DateValuePropertyInfo
        With P
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "datetime"
        End With
        .Add(P)

        ' CONCURRENCY_ID
        P = New StringValuePropertyInfo
        With P
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          .IsRequired = True
          ' The concurrency id is required, defaults to "0" and holds at most 9 characters.
          CType(P, StringValuePropertyInfo).DefaultValue = "0"
          CType(P, StringValuePropertyInfo).MaxLength = 9
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(P)

        ' ANSWER_SUBCODE
        P = New StringValuePropertyInfo
        With P
          .Name = "AnswerSubcode"
          .ColumnName = "ANSWER_SUBCODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Answer Subcode"
          .Description = "Answer Subcode"
          .IsValueType = True
          ' AnswerSubcode sets no MaxLength, unlike the other string columns here.
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "varchar"
        End With
        .Add(P)

        ' WORKFLOW_ID
        P = New StringValuePropertyInfo
        With P
          .Name = "WorkflowId"
          .ColumnName = "WORKFLOW_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Workflow Id"
          .Description = "Workflow Id"
          .IsValueType = True
          CType(P, StringValuePropertyInfo).MaxLength = 50
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "nvarchar"
        End With
        .Add(P)

        ' UNIQUE_ID
        P = New LongValuePropertyInfo
        With P
          ' The UNIQUE_ID column is exposed under the property name ProductUniqueId.
          .Name = "ProductUniqueId"
          .ColumnName = "UNIQUE_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Product Unique Id"
          .Description = "Product Unique Id"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(P)

        ' RATE_STRUCTURE
        P = New CodePropertyInfo
        ' Rate structure is a code property whose allowed values come from
        ' QuestionnaireRateStructureList. The PRODUCT_ID parameter ties that list to the answer's
        ' product.
        With P
          .Name = "RateStructure"
          .ColumnName = "RATE_STRUCTURE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(QuestionnaireRateStructureList)
          .Caption = "Rate Structure"
          .Description = ""
          .AccessModifier = AccessModifiers.PrivateSet
          ' The code list receives PRODUCT_ID as a parameter, so the valid rate structures depend
          ' on the product id set on the answer.
          CType(P, CodePropertyInfo).Parameters.Add(New CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))
        End With
        .Add(P)

        ' Product Question (Foreign Table)
        RP = New ListPropertyInfo
        ' Looks up at most one matching product question (MinOccurs 0, MaxOccurs 1). The match
        ' requires question id, product id and rate structure to agree, and NoPropogation means
        ' none of these values is copied between the answer and the question.
        With RP
          .Name = "ProductQuestion"
          .Type = GetType(IApplicationProductQuestion)
          .PropertyType = PropertyTypeEnum.ListProperty
          .Caption = "ProductQuestion"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IApplicationProductQuestions)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("ApplicationQuestionId", "ApplicationQuestionId", True, ValuePropogationFlags.NoPropogation))
          .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.NoPropogation))
          .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.NoPropogation))
          .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(RP)

        ' Application Question (Foreign Table)
        RP = New ListPropertyInfo
        ' Looks up at most one question definition by ApplicationQuestionId alone. As with the
        ' product question lookup, no values are propagated.
        With RP
          .Name = "ApplicationQuestionInfo"
          .Type = GetType(IApplicationQuestion)
          .PropertyType = PropertyTypeEnum.ListProperty
          .Caption = "Application Question"
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IApplicationQuestions)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("ApplicationQuestionId", "ApplicationQuestionId", True, ValuePropogationFlags.NoPropogation))
          .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(RP)

        ' Question Response
        P = New StringValuePropertyInfo
        ' QuestionResponse and the properties after it have no ColumnName, so this schema maps
        ' none of them to a table column.
        With P
          .Name = "QuestionResponse"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Question Response"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

        ' Application Question Code
        P = New StringValuePropertyInfo
        With P
          .Name = "ApplicationQuestionCode"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Application Question Code"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

        ' Is Last Record
        P = New BooleanValuePropertyInfo
        ' IsLastRecord and IsOnlyOneAnswerExists are plain Boolean flags, and nothing in this
        ' class assigns them.
        With P
          .Name = "IsLastRecord"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Is Last Record"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

        ' Is Only One Answer Exists
        P = New BooleanValuePropertyInfo
        With P
          .Name = "IsOnlyOneAnswerExists"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Only One Answer Exists"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

        ' Question Description
        P = New StringValuePropertyInfo
        With P
          .Name = "QuestionDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Description"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

        ' Answer Sub Code Description
        P = New StringValuePropertyInfo
        With P
          .Name = "AnswerSubCodeDescription"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.Normal
          .Caption = "Answer Sub Code"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateSet
        End With
        .Add(P)

      End With

      ' The finished schema takes effect only once it is added to Schemas. Any property configured
      ' above but not passed to S.Add would be left out.
      Schemas.Add(S)

    End Sub

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Shared, so binding code can get the item properties without an instance. It resolves the
    ''' item type from App's mapping and returns that type's own descriptors.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim ListType As Type

      Dim PDC As System.ComponentModel.PropertyDescriptorCollection
      Dim M As System.Reflection.MethodInfo

      ListType = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer))

      ' Looks for a public static PropertyDescriptors method on the item type, including inherited
      ' static members because FlattenHierarchy is set.
      M = ListType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If M Is Nothing Then
        ' When the item type has no such method, falls back to the standard TypeDescriptor
        ' properties of that type.
        PDC = System.ComponentModel.TypeDescriptor.GetProperties(ListType)
      Else
        ' The method is static and takes no arguments, so it is invoked with no target and no
        ' parameters, and its result is cast to a descriptor collection.
        PDC = CType(M.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

      Return PDC

    End Function

#End Region

  End Class

End Namespace
