' Exposes a typed, bindable collection of abstract submission disclosure business objects stored
' in the ABS_SUBMISSION_DISCLOSURE table. InitializeClass fixes the collection name and namespace
' and resolves the concrete list and item types from their interfaces through App.
' InitializeSchema then reads _ListInterface, so it depends on InitializeClass having run first.
' It describes every column, two code lookups and two single-object related lists in one Schema.
' Fill, Add, AddNew, CreateNew and Remove wrap the base collection behind the item interface. The
' shared PropertyDescriptors function gives binding metadata for the item type.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

  ''' <summary>
  ''' The Serializable attribute pairs with the serialization constructor below, and the Bindable
  ''' and ListBindable attributes let component-model data binding treat the object as a list
  ''' source.
  ''' </summary>
  <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), System.ComponentModel.[Description]("A collection of Abstract Submission Disclosure objects")>
  Public Class AbstractSubmissionDisclosures
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures

#Region "Constructors"
    ''' <summary>
    ''' None of the constructors keeps any state here, and each passes its arguments to the matching
    ''' base constructor unchanged.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The organization and organization unit identifiers go straight to the base collection, which
    ''' owns their meaning.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' A name given here survives InitializeClass, which only puts in the default name when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This has the signature .NET serialization uses to rebuild the object, and it forwards info
    ''' and context unchanged.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region "Class Init"
    ''' <summary>
    ''' Sets the identity of the collection and the interface-to-type mapping that InitializeSchema
    ''' and the typed members rely on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' New() ends up named "AbstractSubmissionDisclosures", while New("Disclosures", parent)
      ' keeps "Disclosures".
      If Name.Length = 0 Then Name = "AbstractSubmissionDisclosures"
      CALNENIXNamespace = NamespaceEnum.AbstractInfo
      _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures)
      ' The concrete list type is looked up at run time from the interface, so whatever type App
      ' maps to the interface is used instead of a fixed class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure)
      ' The item type is resolved the same way, giving the concrete class behind
      ' IAbstractSubmissionDisclosure.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' An out-of-range index gives Nothing instead of throwing. With 3 items, indexes 0 to 2 return
    ''' items, while 3 or -1 return Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.Item
      Get
        ' Return the object from the list
        Return If((nIndex >= 0) And (nIndex < Items.Count), CType(Items(nIndex), CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure), Nothing)
      End Get
    End Property

    ''' <summary>
    ''' Loads the collection with the rows whose AbstractSubmissionDisclosureId equals the given
    ''' value, by building a filter and then calling the base Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionDisclosureId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.Fill
      ' The reset clears any earlier criteria, so they cannot combine with the id and narrow or
      ' change the result.
      Filter.Reset()
      ' The filter takes the id as text, so 42 is added as "42".
      Filter.Add("AbstractSubmissionDisclosureId", CType(AbstractSubmissionDisclosureId, String))
      MyBase.Fill()
    End Sub

    ''' <summary>
    ''' After the base Add, this returns Count - 1, the last position. With 4 items before the call,
    ''' it returns 4.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Hands back the object made by the base AddNew, cast to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.AddNew
      Return CType(MyBase.AddNew, API.AbstractInfo.IAbstractSubmissionDisclosure)
    End Function

    ''' <summary>
    ''' Makes an object through BaseCreateNew and sets IsNewObjectFlag on it before returning it as
    ''' the item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.CreateNew
      Dim l_Item As IBusinessObject = BaseCreateNew()
      l_Item.IsNewObjectFlag = True
      Return CType(l_Item, API.AbstractInfo.IAbstractSubmissionDisclosure)
    End Function

    ''' <summary>
    ''' Removal is left entirely to the base collection, and the typed signature only narrows what
    ''' callers may pass.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure) Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single Schema for this collection. Each property info maps a property Name to a
    ''' ColumnName and carries its type, required flag, read-only rules, lengths and ranges. The
    ''' schema is registered only at the end, once every property is in place.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim l_Schema As ISchema
      Dim l_ValueProperty As ValuePropertyInfo
      Dim l_ListProperty As ListPropertyInfo
      Dim l_CodeProperty As CodePropertyInfo

      l_Schema = New Schema()
      ' _ListInterface is set in InitializeClass. If that had not run, reading FullName here would
      ' throw a NullReferenceException.
      l_Schema.Name = Me._ListInterface.FullName
      l_Schema.ItemCaption = "Abstract Submission Disclosure"
      l_Schema.TableName = "ABS_SUBMISSION_DISCLOSURE"
      l_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      ' This is the key column (KeyPosition 1), auto-numbered and generated up front, and
      ' read-only on update. Its range runs from 0 to 999999999999.
      l_ValueProperty = New LongValuePropertyInfo
      With CType(l_ValueProperty, LongValuePropertyInfo)
        .Name = "AbstractSubmissionDisclosureId"
        .ColumnName = "ABS_SUBMISSION_DISCLOSURE_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Abstract Submission Disclosure Id"
        .Description = "This value property displays the system generated, unique Abstract Submission Disclosure ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpFront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The owning submission id is read-only on both insert and update, so it cannot be assigned
      ' through an insert.
      l_ValueProperty = New LongValuePropertyInfo
      With CType(l_ValueProperty, LongValuePropertyInfo)
        .Name = "AbstractSubmissionId"
        .ColumnName = "ABS_SUBMISSION_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Abstract Submission Id"
        .Description = "This value property displays the Abstract Submission ID of the submission for which the disclosure question is being answered."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The question control id is read-only only on update, so unlike AbstractSubmissionId it can
      ' be set when the row is inserted.
      l_ValueProperty = New LongValuePropertyInfo
      With CType(l_ValueProperty, LongValuePropertyInfo)
        .Name = "AbstractCallSubmissionTypeDisclosureQuestionControlId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Abstract Call Submission Type Disclosure Question Control Id"
        .Description = "This value property is a unique disclosure question ID that identifies the disclosure question being answered."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' Question text is required and limited to 8000 characters.
      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "QuestionText"
        .ColumnName = "QUESTION_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Question Text"
        .Description = "This value property displays the text of the disclosure question as defined in Abs_Call_Submission_Type_Disclosure_Question_Control.  "
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' Answer text has neither a MaxLength nor IsRequired, so an empty or long answer passes
      ' these schema rules.
      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "DisclosureAnswerText"
        .ColumnName = "DISCLOSURE_ANSWER_TEXT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Disclosure Answer Text"
        .Description = "This value property displays the answer text to the disclosure question."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar(max)"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The answer date is optional, like the answer text.
      l_ValueProperty = New DateValuePropertyInfo
      With CType(l_ValueProperty, DateValuePropertyInfo)
        .Name = "DisclosureAnswerDate"
        .ColumnName = "DISCLOSURE_ANSWER_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Disclosure Answer Date"
        .Description = "This value property identifies the date the disclosure question was answered."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' Comments are optional and capped at 2000 characters.
      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Comments"
        .Description = "This value property is used to track additional information about the disclosure answer."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "COMMENTS_LONG"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The creation date and user are required, while the ChangedOn and ChangedBy fields below
      ' are not.
      l_ValueProperty = New DateValuePropertyInfo
      With CType(l_ValueProperty, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' User ids are capped at 20 characters with an Uppercase capitalization rule, and ChangedBy
      ' repeats the same limits.
      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added By"
        .Description = "This value property displays the user ID of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      l_ValueProperty = New DateValuePropertyInfo
      With CType(l_ValueProperty, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Changed By"
        .Description = "This value property displays the user ID of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The concurrency id is required and uses the same 0 to 999999999999 range as the id
      ' columns.
      l_ValueProperty = New LongValuePropertyInfo
      With CType(l_ValueProperty, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = CType(0, Long)
        .MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CONCURRENCY_ID"
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' This code lookup is typed AppSubcode and is parameterised by subsystem ABS and type
      ' DISCLOSURE_ANSWER. Its third parameter names DISCLOSURE_CODE, the column of the next
      ' property, and unlike the first two it passes True.
      l_CodeProperty = New CodePropertyInfo
      With CType(l_CodeProperty, CodePropertyInfo)
        .Name = "DisclosureAnswerSubcode"
        .ColumnName = "DISCLOSURE_ANSWER_SUBCODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.DescribedValueValue
        .Type = GetType(AppSubcode)
        .Caption = "Disclosure Answer Subcode"
        .Description = "This code property identifies the answer to the disclosure question, if the answer is a code value.  "
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_ANSWER", False))
        .Parameters.Add(New CodeParameter("Code", "DISCLOSURE_CODE", True))
      End With
      l_Schema.PropertyInfoList.Add(l_CodeProperty)

      ' This code lookup uses the same subsystem and type parameters, but it has no Code parameter
      ' and is filled at Low database priority.
      l_CodeProperty = New CodePropertyInfo
      With CType(l_CodeProperty, CodePropertyInfo)
        .Name = "DisclosureCode"
        .ColumnName = "DISCLOSURE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.DescribedValueValue
        .Type = GetType(AppCode)
        .Caption = "Disclosure Code"
        .Description = "This property is used to save the Code of the Answer Subcode"
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        .Parameters.Add(New CodeParameter("Type", "DISCLOSURE_ANSWER", False))
      End With
      l_Schema.PropertyInfoList.Add(l_CodeProperty)

      ' This related list links the disclosure to its question control by matching
      ' AbstractCallSubmissionTypeDisclosureQuestionControlId on both sides. It allows zero or one
      ' object and is marked one-to-one identifying.
      l_ListProperty = New ListPropertyInfo
      With CType(l_ListProperty, ListPropertyInfo)
        .Name = "AbstractCallSubmissionTypeDisclosureQuestionControlInfo"
        .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
        .PropertyType = PropertyTypeEnum.Portfolio
        .Caption = ""
        .Description = "This list property displays information about the disclosure questions."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControls)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AbstractCallSubmissionTypeDisclosureQuestionControlId", "AbstractCallSubmissionTypeDisclosureQuestionControlId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOneIdentifying
        .AccessModifier = AccessModifiers.Read
      End With
      l_Schema.PropertyInfoList.Add(l_ListProperty)

      ' This list holds the owning submission, matched on AbstractSubmissionId, with the same
      ' zero-or-one, one-to-one identifying rules.
      l_ListProperty = New ListPropertyInfo
      With CType(l_ListProperty, ListPropertyInfo)
        .Name = "AbstractSubmissionInfo"
        .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
        .PropertyType = PropertyTypeEnum.Portfolio
        .Caption = ""
        .Description = "This list property displays information about the submission."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId"))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOneIdentifying
        .AccessModifier = AccessModifiers.Read
      End With
      l_Schema.PropertyInfoList.Add(l_ListProperty)

      ' Unlike every other value property, this one has no ColumnName and an empty Description.
      l_ValueProperty = New StringValuePropertyInfo
      With CType(l_ValueProperty, StringValuePropertyInfo)
        .Name = "AnswerConsolidatedValue"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Answer Consolidated Value"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
      End With
      l_Schema.PropertyInfoList.Add(l_ValueProperty)

      ' The schema is added once, after every property info has been added.
      Schemas.Add(l_Schema)
    End Sub

    ''' <summary>
    ''' Gives component-model property descriptors for the item type, not for the collection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim l_APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure))


      ' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base class of
      ' the item type be found too.
      Dim l_Method As System.Reflection.MethodInfo = l_APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type has no such method, the descriptors come from TypeDescriptor reflection
      ' on the type itself.
      If l_Method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(l_APIType)
      Else
        ' Invoke receives Nothing as target and arguments because the method is static and takes
        ' no parameters.
        Return CType(l_Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function
#End Region


  End Class


End Namespace
