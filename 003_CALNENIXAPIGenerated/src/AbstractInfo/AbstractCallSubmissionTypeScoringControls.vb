' Holds a typed list of scoring controls for call submission types by building on
' BusinessObjectCollection. InitializeClass resolves the concrete list and item types from their
' interfaces through [Global].App.GetAPITypeForInterface. InitializeSchema then uses the list
' interface to name a schema that maps each property to a column of
' ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL and adds a five-column unique constraint. Because
' InitializeSchema reads _ListInterface, it depends on InitializeClass having run first. The typed
' members cast between the item interface and IBusinessObject and pass the work to the base
' collection. PropertyDescriptors returns binding metadata for the resolved item type.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AbstractInfo

  ''' <summary>
  ''' Serializable goes with the SerializationInfo constructor below, and ListBindable and Bindable
  ''' let the collection serve as a data-binding source.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)>
  <Description("A collection of Abstract Call Submission Type Scoring Control objects")>
  <Bindable(True)>
  Public Class AbstractCallSubmissionTypeScoringControls
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls

#Region " Factory Methods "

    ''' <summary>
    ''' Does no setup of its own; all initialization is left to the base constructor.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit, which the base receives
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

#End Region

#Region " BusinessObject Overrides "

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object; the name given here is
    ''' kept by InitializeClass because it only fills in an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Used when the collection is rebuilt from serialized state; the stored data and context go
    ''' straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets up the type metadata that the typed members and InitializeSchema rely on. The casts in
    ''' Item, AddNew and CreateNew succeed only if the type mapped for the item interface implements
    ''' that interface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' A name that is already set is kept, and only an empty name is replaced by the class name.
      If Me.Name.Length = 0 Then Me.Name = "AbstractCallSubmissionTypeScoringControls"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
      Me._ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls)
      ' The list type comes from the interface mapping rather than from GetType(Me), so it is
      ' whatever App maps the interface to.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)
      ' The item type is resolved the same way, so base creation methods produce instances of the
      ' mapped type.
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed indexer that returns Nothing for an index outside the list instead of throwing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.Item

      Get

        ' With three items, indexes 0 to 2 return an item, while -1 or 3 return Nothing. The
        ' non-short-circuit And evaluates both comparisons, which is harmless here.
        If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)
        Else
          Return Nothing
        End If

      End Get

    End Property

    ''' <summary>
    ''' Loads the controls matching one id through the general Fill. Because that column is the
    ''' schema's only key column, the result is expected to be at most one row.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeScoringControlId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.Fill

      ' Resetting first drops any conditions left from earlier fills, so the id becomes the only
      ' filter.
      Me.Filter.Reset()
      ' The filter holds values as strings; for example, Fill(42) leaves the single entry
      ' AbstractCallSubmissionTypeScoringControlId = "42" before loading.
      Me.Filter.Add("AbstractCallSubmissionTypeScoringControlId", CStr(AbstractCallSubmissionTypeScoringControlId))
      Me.Fill()

    End Sub

    ''' <summary>
    ''' Returns the position of the last item after the add; if two items were already present, the
    ''' result is 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.Add

      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
      Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Lets the base create and add the object, then returns it typed as the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.AddNew

      Return CType(MyBase.AddNew(), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)

    End Function

    ''' <summary>
    ''' Obtains an object from BaseCreateNew and flags it as new before returning it typed.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.CreateNew

      Dim obj As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
      ' Setting IsNewObjectFlag here marks the returned object as new.
      obj.IsNewObjectFlag = True
      Return CType(obj, CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl)

    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so the base Remove receives the type it works with.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl) Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControls.Remove

      MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

    End Sub

#End Region

#Region " Customizable Section "

    ''' <summary>
    ''' Builds the one schema for this collection by adding one PropertyInfo per column in order.
    ''' The unique constraint near the end looks properties up by name, so they must be added before
    ''' it.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oSchema As CALNENIX.API.Core.ISchema
      Dim oSchemaProp As Core.PropertyInfo

      oSchema = New CALNENIX.API.Core.Schema()
      ' Naming the schema after the list interface's full name ties it to the interface; this
      ' fails if _ListInterface has not been set.
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Abstract Call Submission Type Scoring Control"
      oSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The primary key is auto-numbered with the number generated upfront, read-only on update,
      ' and limited to 0 through 999999999999.
      oSchemaProp = New CALNENIX.API.Core.LongValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "AbstractCallSubmissionTypeScoringControlId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Abstract Call Submission Type Scoring Control Id"
        .Description = "This value property diisplays the system generated unique Abstract Call Submission Type Scoring Control ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oSchemaProp)

      ' Organization, organization unit, call code and submission type are all required and
      ' read-only on both insert and update. The two organization ids are capped at 8 characters
      ' and forced to uppercase.
      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "This value property identifies the organization that owns the call submission type for which the score criterion is being created."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oSchema.Add(oSchemaProp)

      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property identifies the organization unit that owns the call submission type for which the score criterion is being created."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "ORG"
      End With
      oSchema.Add(oSchemaProp)

      ' The call code and submission type code allow up to 24 characters and share the
      ' PRODUCT_CODE type reference, with no capitalization rule.
      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "AbstractCallCode"
        .ColumnName = "ABS_CALL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Abstract Call Code"
        .Description = "This value property identifies the call for papers or call for participation related to the call submission type for which the scoring criterion is being created."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "PRODUCT_CODE"

      End With
      oSchema.Add(oSchemaProp)

      oSchemaProp = New Core.StringValuePropertyInfo()

      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "SubmissionTypeCode"
        .ColumnName = "SUBMISSION_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Submission Type Code"
        .Description = "This value property identifies the call submission type for which the scoring criterion is being created."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oSchemaProp)

      ' Sequence runs from 0 to 999 and is the last column of the unique constraint. Two controls
      ' for the same organization, unit, call and submission type cannot share a sequence number.
      oSchemaProp = New Core.IntegerValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "SubmissionScoringCriterionSequence"
        .ColumnName = "SUBMISSION_SCORING_CRITERION_SEQ"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Submission Scoring Criterion Sequence"
        .Description = "This value property identifies the order in which the submission scoring question will appear on the page."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "SORT_ORDER"
      End With
      oSchema.Add(oSchemaProp)

      ' The criterion description is required and limited to 255 characters.
      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "SubmissionScoringCriterionDescription"
        .ColumnName = "SUBMISSION_SCORING_CRITERION_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Submission Scoring Criterion Description"
        .Description = "This value property displays a description of the criterion being used to score the submission."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "LONG_DESCRIPTION"
      End With
      oSchema.Add(oSchemaProp)

      ' Comments are allowed by default, since a new control starts with this flag set to True.
      oSchemaProp = New Core.BooleanValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "AllowCommentsFlag"
        .ColumnName = "ALLOW_COMMENTS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Comments Flag"
        .Description = "This value property controls whether the reviewer can enter comments when answering a submission scoring question."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oSchemaProp)

      ' Free-text comments are optional and may hold up to 2000 characters.
      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments made abou the scoring criterion."
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"

      End With
      oSchema.Add(oSchemaProp)

      ' The added date and user are required. The changed date and user further down are optional,
      ' since a record that was never modified has none.
      oSchemaProp = New Core.DateValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oSchemaProp)

      ' User ids are capped at 20 characters and stored in uppercase, both here and for ChangedBy.
      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value property displays the user ID of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oSchemaProp)

      oSchemaProp = New Core.DateValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modifed."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oSchemaProp)

      oSchemaProp = New Core.StringValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value property displays the user ID of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oSchemaProp)

      ' The concurrency id is required and uses the same 0 to 999999999999 range as the primary
      ' key.
      oSchemaProp = New Core.LongValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oSchemaProp)

      ' The answer-required and active flags both default to True, so new controls start as
      ' required and active.
      oSchemaProp = New Core.BooleanValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "AnswerRequiredFlag"
        .ColumnName = "ANSWER_REQUIRED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Answer Required Flag"
        .Description = ""
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oSchemaProp)

      oSchemaProp = New Core.BooleanValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.BooleanValuePropertyInfo)
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Active Flag"
        .Description = ""
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"

      End With
      oSchema.Add(oSchemaProp)

      ' The maximum character count is required but defaults to 0 and sets no MinValue or
      ' MaxValue, unlike the id columns.
      oSchemaProp = New Core.LongValuePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "MaxCharacterCount"
        .ColumnName = "MAX_CHARACTER_COUNT"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Max Character Count"
        .Description = ""
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      oSchema.Add(oSchemaProp)

      ' Multiple answers are allowed by default.
      oSchemaProp = New Core.BooleanValuePropertyInfo()
      With CType(oSchemaProp, BooleanValuePropertyInfo)
        .Name = "AllowMultipleAnswersFlag"
        .ColumnName = "ALLOW_MULTIPLE_ANSWERS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Allow Multiple Answers Flag"
        .Description = ""
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oSchemaProp)

      ' The answer type is a required code property holding an AppCode. Its allowed values are
      ' selected by the Type parameter ANSWER_TYPE together with the Subsystem parameter ABS.
      oSchemaProp = New Core.CodePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "AnswerTypeCode"
        .ColumnName = "ANSWER_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Answer Type Code"
        .Description = "This code property identifies the type of answer that will be provided as answers to the scoring question.  This is a fixed, system code.  "
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ANSWER_TYPE", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", False))
      End With
      oSchema.Add(oSchemaProp)

      ' The scoring criterion code is optional and is drawn from the SCORING_CRITERION codes of
      ' the ABS subsystem.
      oSchemaProp = New Core.CodePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "ScoringCriterionCode"
        .ColumnName = "SCORING_CRITERION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Scoring Criterion Code"
        .Description = "This code property identifies the ABS code that represents the criterion on which the submission will be scored.  "
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SCORING_CRITERION", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", False))
      End With
      oSchema.Add(oSchemaProp)

      ' The scoring answer code is optional and draws on the SCORING_ANSWER codes of the ABS
      ' subsystem. Its two parameters are added in the opposite order from the other code
      ' properties.
      oSchemaProp = New Core.CodePropertyInfo()
      With CType(oSchemaProp, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "ScoringAnswerCode"
        .ColumnName = "SCORING_ANSWER_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Scoring Answer Code"
        .Description = "This code property identifies the Answer Code for the scoring question.  "
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ABS", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SCORING_ANSWER", False))
      End With
      oSchema.Add(oSchemaProp)
      ' An empty constraint list is added first and then filled through Item(Count - 1), which is
      ' the list just added. If no constraints existed, Count is 1 and item 0 is filled.
      oSchema.UniqueConstraints.Add(New CALNENIX.API.Core.PropertyInfoList())
      With oSchema.UniqueConstraints.Item(oSchema.UniqueConstraints.Count - 1)
        .Add(oSchema("OrganizationId"))
        .Add(oSchema("OrganizationUnitId"))
        .Add(oSchema("AbstractCallCode"))
        .Add(oSchema("SubmissionTypeCode"))
        .Add(oSchema("SubmissionScoringCriterionSequence"))
      End With

      ' The schema takes effect only once it is registered in Schemas, so every property and
      ' constraint must be in place before this line.
      Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Returns the binding descriptors for the resolved item type. If that type has a public static
    ''' PropertyDescriptors method, that method supplies the result; otherwise TypeDescriptor
    ''' reflects the type's properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim oType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeScoringControl))
      ' FlattenHierarchy lets a static PropertyDescriptors declared on a base class of the item
      ' type be found as well.
      Dim oMethod As MethodInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      If (oMethod Is Nothing) Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' The target is Nothing because the method is static, and the call takes no arguments; the
        ' result is cast to PropertyDescriptorCollection.
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class
End Namespace
