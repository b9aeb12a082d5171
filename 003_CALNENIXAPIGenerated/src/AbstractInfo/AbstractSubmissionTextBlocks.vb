' Holds a typed collection of abstract submission text block business objects on top of
' BusinessObjectCollection. InitializeClass sets the collection's name and namespace and resolves
' the concrete list and item types from their interfaces. InitializeSchema then builds one schema
' that maps each item property to a column of the ABS_SUBMISSION_TEXT_BLOCK table, with its
' limits, code lookups and two single-object associations. The typed members cast between
' IAbstractSubmissionTextBlock and IBusinessObject and hand the work to the base collection. The
' shared PropertyDescriptors function asks the resolved item type for its descriptors.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

  ''' <summary>
  ''' ListBindable and Bindable come from System.ComponentModel and mark the collection for data
  ''' binding; Serializable goes with the serialization constructor below.
  ''' </summary>
  <Serializable(), ListBindable(True)> _
  <Description("A collection of Abstract Submission Text Block objects")> _
  <Bindable(True)> _
  Public Class AbstractSubmissionTextBlocks
    Inherits BusinessObjectCollection
    Implements IAbstractSubmissionTextBlocks

    ' COLLECTION CONSTRUCTORS
    Public Sub New()
      ' Does nothing beyond the base constructor; the name, types and schema are set later in
      ' InitializeClass and InitializeSchema.
      MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
      ' Passes the organisation identifiers straight to the base; they are not used anywhere in
      ' this class.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      ' A name given here is kept, because InitializeClass only fills in the default name when
      ' Name is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      ' Deserialization constructor, needed for a Serializable type whose base restores its state
      ' from SerializationInfo; it passes both arguments through unchanged.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Fills the fields that the base collection and InitializeSchema read: the default name, the
    ''' namespace, and the list and item interface and type pairs.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' COLLECTION INSTANCE INITIALIZATION
      If (Me.Name.Length = 0) Then
        Me.Name = "AbstractSubmissionTextBlocks"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.AbstractInfo
      Me._ListInterface = GetType(IAbstractSubmissionTextBlocks)
      ' The concrete types come from App.GetAPITypeForInterface rather than being fixed here, so
      ' _ListType and _ItemType are whatever that lookup returns for each interface.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IAbstractSubmissionTextBlock)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ' COLLECTION ITEM
    Public ReadOnly Property Item(nIndex As Integer) As IAbstractSubmissionTextBlock Implements IAbstractSubmissionTextBlocks.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0 to 2
        ' return items, while -1 or 3 return Nothing. Both comparisons are always evaluated
        ' because And does not short-circuit.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IAbstractSubmissionTextBlock)
        Return Nothing
      End Get
    End Property

    ' COLLECTION METHODS
    Public Overridable Overloads Sub Fill(AbstractSubmissionTextBlockId As Long) Implements IAbstractSubmissionTextBlocks.Fill
      ' Clearing the filter first means only the id criterion applies, so criteria left from an
      ' earlier Fill cannot narrow this one. The Long is passed as text, so 42 becomes "42", and
      ' then the parameterless base Fill runs.
      Me.Filter.Reset()
      Me.Filter.Add("AbstractSubmissionTextBlockId", CStr(AbstractSubmissionTextBlockId))
      Me.Fill()
    End Sub

    Function Add(Item As IAbstractSubmissionTextBlock) As Integer Implements IAbstractSubmissionTextBlocks.Add
      ' Returns Count - 1 after the base Add, which is the last position. For example, with 4
      ' items before the call and one appended, the result is 4.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    Public Function AddNew() As IAbstractSubmissionTextBlock Implements IAbstractSubmissionTextBlocks.AddNew
      ' Casts the base AddNew result to the item interface, so the base must create an object of
      ' the resolved _ItemType.
      Return CType(MyBase.AddNew, IAbstractSubmissionTextBlock)
    End Function

    ''' <summary>
    ''' Shadows hides the base CreateNew, so a caller that holds this object as the base type
    ''' reaches the base version instead. This version builds the item through BaseCreateNew and
    ''' flags it as new before returning it.
    ''' </summary>
    Public Shadows Function CreateNew() As IAbstractSubmissionTextBlock Implements IAbstractSubmissionTextBlocks.CreateNew
      Dim oItem As IBusinessObject = MyBase.BaseCreateNew
      oItem.IsNewObjectFlag = True
      Return CType(oItem, IAbstractSubmissionTextBlock)
    End Function

    Sub Remove(Item As IAbstractSubmissionTextBlock) Implements IAbstractSubmissionTextBlocks.Remove
      ' Casts to IBusinessObject so the base Remove overload is chosen.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds one schema whose property order follows the order of the .Add calls below, and
    ''' registers it in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oISchema As ISchema = New Schema
      With oISchema
        ' Uses _ListInterface, so InitializeClass must already have run when this executes;
        ' otherwise FullName would be read from Nothing.
        .Name = _ListInterface.FullName
        .ItemCaption = "Abstract Submission Text Block"
        .TableName = "ABS_SUBMISSION_TEXT_BLOCK"
        .DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Primary key (KeyPosition 1). It is auto-numbered with the number generated upfront and
        ' cannot change on update. The range is 0 to 999,999,999,999, which is twelve digits.
        Dim oAbstractSubmissionTextBlockId As New LongValuePropertyInfo
        With oAbstractSubmissionTextBlockId
          .Name = "AbstractSubmissionTextBlockId"
          .ColumnName = "ABS_SUBMISSION_TEXT_BLOCK_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract Submission Text Block Id"
          .Description = "Abstract Submission Text Block Id"
          .IsValueType = True
          .IsAutoNumbered = True
          .IsNumberGeneratedUpfront = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 1
          .MinValue = 0
          .MaxValue = 999999999999 ' 999 999 999 999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oAbstractSubmissionTextBlockId)

        ' Link to the parent submission; it is read-only on both insert and update. The
        ' relationship pair under AbstractSubmissionInfo matches it by the same name.
        Dim oAbstractSubmissionId As New LongValuePropertyInfo
        With oAbstractSubmissionId
          .Name = "AbstractSubmissionId"
          .ColumnName = "ABS_SUBMISSION_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract Submission Id"
          .Description = "Abstract Submission Id"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnInsert = True
          .IsReadOnly.OnUpdate = True
          .MinValue = 0
          .MaxValue = 999999999999 ' 999 999 999 999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oAbstractSubmissionId)
        ' Required link to the text block control. It is read-only only on update, so it can be
        ' given a value when the row is first inserted.
        Dim oAbstractCallSubmissionTypeTextBlockControlId As New LongValuePropertyInfo
        With oAbstractCallSubmissionTypeTextBlockControlId
          .Name = "AbstractCallSubmissionTypeTextBlockControlId"
          .ColumnName = "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract Call Submission Type Text Block Control Id"
          .Description = "Abstract Call Submission Type Text Block Control Id"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MinValue = 0
          .MaxValue = 999999999999 ' 999 999 999 999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oAbstractCallSubmissionTypeTextBlockControlId)

        ' Sort position of the block, from 0 to 999 with a default of 0.
        Dim oBlockSequence As New IntegerValuePropertyInfo
        With oBlockSequence
          .Name = "BlockSequence"
          .ColumnName = "BLOCK_SEQ"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Block Sequence"
          .Description = "Block Sequence"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = 0
          .MaxValue = 999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "SORT_ORDER"
        End With
        .Add(oBlockSequence)

        ' Required heading of at most 50 characters that cannot change after insert.
        Dim oHeading As New StringValuePropertyInfo
        With oHeading
          .Name = "Heading"
          .ColumnName = "HEADING"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Heading"
          .Description = "Heading"
          .IsValueType = True
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .MaxLength = 50
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        .Add(oHeading)

        ' Optional block body. Its MaxLength of 1,000,000,000 is far above the 2,000 allowed for
        ' Comments, even though both share the COMMENTS_LONG TypeRef.
        Dim oBlockText As New StringValuePropertyInfo
        With oBlockText
          .Name = "BlockText"
          .ColumnName = "BLOCK_TEXT"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Block Text"
          .Description = "Block Text"
          .IsValueType = True
          .MaxLength = 1000000000
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(oBlockText)

        ' Required word count with a default of 1. Its ceiling is 9,999,999,999 (ten digits),
        ' while the id columns allow twelve.
        Dim oWordCount As New LongValuePropertyInfo
        With oWordCount
          .Name = "WordCount"
          .ColumnName = "WORD_COUNT"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Word Count"
          .Description = "Word Count"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 1
          .MinValue = 0
          .MaxValue = 9999999999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "QUANTITY"
        End With
        .Add(oWordCount)

        ' Optional boolean that defaults to False.
        Dim oIncludeInProductDescriptionFlag As New BooleanValuePropertyInfo
        With oIncludeInProductDescriptionFlag
          .Name = "IncludeInProductDescriptionFlag"
          .ColumnName = "INCLUDE_IN_PRODUCT_DESCRIPTION_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Include In Product Description Flag"
          .Description = "Include In Product Description Flag"
          .IsValueType =True
          .DefaultValue =false
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "YES_NO"
        End With
        .Add(oIncludeInProductDescriptionFlag)
        
        ' Audit fields for creation: ADDDATE and ADDOPER are both required. AddedBy is limited to
        ' 20 characters and stored in uppercase.
        Dim oAddedOn As New DateValuePropertyInfo
        With oAddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "datetime"
        End With
        .Add(oAddedOn)

        Dim oAddedBy As New StringValuePropertyInfo
        With oAddedBy
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "USER_ID"
        End With
        .Add(oAddedBy)

        ' Audit fields for modification are optional, unlike the creation pair, so a row that was
        ' never changed can leave them empty.
        Dim oChangedOn As New DateValuePropertyInfo
        With oChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "datetime"
        End With
        .Add(oChangedOn)

        Dim oChangedBy As New StringValuePropertyInfo
        With oChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "USER_ID"
        End With
        .Add(oChangedBy)

        ' Required concurrency value in the range 0 to 999,999,999,999.
        Dim oConcurrencyId As New LongValuePropertyInfo
        With oConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          .IsRequired = True
          .MinValue = 0
          .MaxValue = 999999999999 ' 999 999 999 999
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(oConcurrencyId)
        ' Optional date with an empty description.
        Dim oBlockAnswerDate As New DateValuePropertyInfo
        With oBlockAnswerDate
          .Name = "BlockAnswerDate"
          .ColumnName = "BLOCK_ANSWER_DATE"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Block Answer Date"
          .Description = ""
          .IsValueType = True
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "datetime"
        End With
        .Add(oBlockAnswerDate)
        
        ' Optional free text limited to 2,000 characters.
        Dim oComments As New StringValuePropertyInfo
        With oComments
          .Name = "Comments"
          .ColumnName = "COMMENTS"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Comments"
          .Description = "Comments"
          .IsValueType = True
          .MaxLength = 2000
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .TypeRef = "COMMENTS_LONG"
        End With
        .Add(oComments)
        
        ' Required code that is looked up with Type BLOCK_TYPE and Subsystem ABS. It is fixed
        ' after insert.
        Dim oBlockTypeCode As New CodePropertyInfo
        With oBlockTypeCode
          .Name = "BlockTypeCode"
          .ColumnName = "BLOCK_TYPE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Block Type Code"
          .Description = "Block Type Code"
          .IsRequired = True
          .IsReadOnly.OnUpdate = True
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .Parameters.Add(New CodeParameter("Type", "BLOCK_TYPE", False))
          .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With
        .Add(oBlockTypeCode)

        ' Optional subcode that is looked up under Type TEXT_BLOCK_ANSWER and Subsystem ABS. Its
        ' Code parameter is the only one in this schema with the third argument set to True, and
        ' its value names TEXT_BLOCK_CODE, which is the column of the TextBlockCode property
        ' below.
        Dim oBlockAnswerSubcode As New CodePropertyInfo
        With oBlockAnswerSubcode
          .Name = "BlockAnswerSubcode"
          .ColumnName = "BLOCK_ANSWER_SUBCODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppSubcode)
          .Caption = "Block Answer Subcode"
          .Description = ""
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .Parameters.Add(New CodeParameter("Type", "TEXT_BLOCK_ANSWER", False))
          .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
          .Parameters.Add(New CodeParameter("Code", "TEXT_BLOCK_CODE", True))
        End With
        .Add(oBlockAnswerSubcode)
        
        ' Holds the code part of the answer subcode, using the same Type and Subsystem as
        ' BlockAnswerSubcode. DatabaseFillPriority is WithParent, which is the only place that
        ' setting appears in this schema.
        Dim oTextBlockCode As New CodePropertyInfo
        With oTextBlockCode
          .Name = "TextBlockCode"
          .ColumnName = "TEXT_BLOCK_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Text Block Code"
          .Description = "This property is used to save the Code of the Answer Subcode"
          .DatabaseFillPriority = DatabasePropertyLoadPriority.WithParent
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
          .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
          .Parameters.Add(New CodeParameter("Type", "TEXT_BLOCK_ANSWER", False))
          End With
        .Add(oTextBlockCode)
        
        ' Association with no column of its own, resolving to at most one control object through
        ' the collection interface given here. It is matched on
        ' AbstractCallSubmissionTypeTextBlockControlId on both sides. MinOccurs 0 allows no match.
        Dim oAbstractCallSubmissionTypeTextBlockControlInfo As New ListPropertyInfo
        With oAbstractCallSubmissionTypeTextBlockControlInfo
          .Name = "AbstractCallSubmissionTypeTextBlockControlInfo"
          .Type = GetType(IAbstractCallSubmissionTypeTextBlockControl)
          .PropertyType = PropertyTypeEnum.ChildObject
          .Caption = ""
          .Description = ""
          .IsValueType =false
          .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypeTextBlockControls)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeTextBlockControlId", "AbstractCallSubmissionTypeTextBlockControlId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Association
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
        End With
        .Add(oAbstractCallSubmissionTypeTextBlockControlInfo)

        ' Association to the owning submission, resolved through IAbstractSubmissions by matching
        ' AbstractSubmissionId. It yields zero or one object.
        Dim oAbstractSubmissionInfo As New ListPropertyInfo
        With oAbstractSubmissionInfo
          .Name = "AbstractSubmissionInfo"
          .Type = GetType(IAbstractSubmission)
          .PropertyType = PropertyTypeEnum.ChildObject
          .Caption = ""
          .Description = ""
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(IAbstractSubmissions)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 1
          .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, ValuePropogationFlags.None))
          .Relationship.RelationshipType = RelationshipTypeEnum.Association
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
        End With
        .Add(oAbstractSubmissionInfo)

        ' Declared with no ColumnName and no TypeRef, unlike every other data property here, so
        ' the table does not map it to a column.
        Dim oAnswerConsolidatedValue As New Core.StringValuePropertyInfo
        With oAnswerConsolidatedValue
          .Name = "AnswerConsolidatedValue"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Answer Consolidated Value"
          .Description = ""
          .IsValueType =true
          .AccessModifier = AccessModifiers.PrivateWithPublicFriends
        End With
        .Add(oAnswerConsolidatedValue)

      End With
      ' Registers the finished schema; until this runs, none of the property definitions above are
      ' in Schemas.
      Schemas.Add(oISchema)

    End Sub

    ' EXTENDER FACET
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type through App.GetAPITypeForInterface and looks for a public
      ' static PropertyDescriptors on it, including inherited members because of FlattenHierarchy.
      ' If one is found, it is invoked with no target and no arguments. If not, the standard
      ' TypeDescriptor properties of that type are returned.
      Dim oType As Type = App.GetAPITypeForInterface(GetType(IAbstractSubmissionTextBlock))
      Dim oMethod As Reflection.MethodInfo = oType.GetMethod _
        ("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If oMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(oType)
      Else
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
