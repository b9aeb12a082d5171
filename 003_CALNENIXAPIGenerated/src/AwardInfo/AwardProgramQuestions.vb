' Defines the collection of award program question items on top of BusinessObjectCollection,
' giving typed access to each member through the IAwardProgramQuestion interface. InitializeClass
' must set _ListInterface before InitializeSchema runs, because the schema takes its name from
' that interface. InitializeSchema then maps each question property to a column of the
' AWD_PROGRAM_QUESTION table, along with its code lookups and its link to the owning award
' program. Fill narrows loading to one question id by resetting and then loading the shared
' Filter. The add, create and remove wrappers cast between the interface and IBusinessObject so
' that the base class does the actual list work.
Option Strict Off
Imports System.Runtime.Serialization
Imports Calnenix.Shared.ObjectUtilities
Imports CALNENIX.Enumerations
Imports Calnenix.Shared.DataUtilities
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection

Namespace AwardInfo
'''<summary>
''' A collection of Award Program Question objects
'''</summary>
<Serializable(), Bindable(True), Description("A collection of Award Program Question objects"), ListBindable(True)> _
Public Class AwardProgramQuestions
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions

    ''' <summary>
    ''' None of the four constructors adds setup of its own; each only forwards its arguments to the
    ''' matching base constructor.
    ''' </summary>
    Public Sub New() 
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit ids straight to the base collection.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Gives the collection a name and a parent object; a non-empty name supplied here survives
    ''' InitializeClass, which sets a default only when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' .NET serialization looks for this signature when rebuilding an ISerializable object, so its
    ''' parameter types must stay as they are.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region " Member Variables and Properties "


  ''' <summary>
  ''' Sets the identity the base collection needs: the default name, the API namespace, and the
  ''' concrete list and item types resolved from their interfaces.
  ''' </summary>
  Protected Overloads Overrides Sub InitializeClass()
        ' The default "AwardProgramQuestions" applies only when no name was given, so a name
        ' passed through the (Name, ParentObject) constructor is kept.
        If Name.Length = 0 Then
            Me.Name = "AwardProgramQuestions"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.AwardInfo
        ' InitializeSchema reads _ListInterface.FullName, so this assignment must come before the
        ' schema is built.
        Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramQuestions)
        ' Global.App maps each interface to the concrete API type that implements it; the item
        ' interface below goes through the same lookup that PropertyDescriptors uses.
        Me._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramQuestion)
        Me._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#End Region
  
#Region " Iterators and Operators "


    ''' <summary>
    ''' Item item (index value) for this collection object provides a strongly typed indexer
    ''' enabling array referencing of the collection's members. 
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramQuestion Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.Item
        Get
            ' Any index outside 0 to Count - 1 returns Nothing instead of throwing; with three
            ' items, index 3 or -1 both give Nothing. And evaluates both sides, which does no harm
            ' here because neither side has an effect.
            If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
                ' The cast fails with an exception if the stored item does not implement
                ' IAwardProgramQuestion.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardProgramQuestion)
            End If
            Return Nothing
        End Get
    End Property


#End Region

#Region " Collection-Specific Methods "


    ''' <summary>
    ''' Loads the collection for one question by building a single filter criterion and then calling
    ''' the parameterless Fill, which uses Filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AwardQuestionId As Long) Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.Fill
        ' Reset runs first so that criteria from an earlier fill on this collection do not combine
        ' with the new id.
        Filter.Reset()
        ' The filter key matches the schema property AwardQuestionId, and the id goes in as text:
        ' 42 becomes "42".
        Filter.Add("AwardQuestionId", CStr(AwardQuestionId))
        Fill()
    End Sub


    ''' <summary>
    ''' The index returned is Count - 1 read after the add, so on a collection that held two items
    ''' the call returns 2.
    ''' </summary>
    Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramQuestion) As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function


    ''' <summary>
    ''' Lets the base collection create and add the item, then returns it through the question
    ''' interface.
    ''' </summary>
    Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramQuestion Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.AwardInfo.IAwardProgramQuestion)
    End Function


    ''' <summary>
    ''' Creates an item through BaseCreateNew rather than the base AddNew, then sets IsNewObjectFlag
    ''' itself, so the caller gets an item that is already marked new.
    ''' </summary>
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramQuestion Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.CreateNew
        Dim biz As IBusinessObject = BaseCreateNew()
        biz.IsNewObjectFlag = True
        Return CType(biz, CALNENIX.API.AwardInfo.IAwardProgramQuestion)
    End Function


    ''' <summary>
    ''' The cast to IBusinessObject selects the base Remove overload that takes a business object.
    ''' </summary>
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramQuestion) Implements CALNENIX.API.AwardInfo.IAwardProgramQuestions.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


#End Region

#Region " Schema Definitions "


    ''' <summary>
    ''' Builds one Schema that describes every property of a question and registers it in Schemas at
    ''' the end; any property added to the item must also be described here.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeSchema()
        ' One variable is reused for every property; each With block casts it to the specific
        ' PropertyInfo subtype so that the settings for that type can be reached.
        Dim o As IPropertyInfo

        Dim sch As ISchema
        sch = New Schema
        ' The schema is keyed by the full name of the list interface, which InitializeClass must
        ' already have assigned.
        sch.Name = Me._ListInterface.FullName
        sch.ItemCaption = "Award Program Question"
        sch.TableName = "AWD_PROGRAM_QUESTION"
        sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' OrganizationId and OrganizationUnitId share the same rules: both are required, both
        ' allow up to 8 characters, both are forced to uppercase, and both use TypeRef "ORG".
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the name of the organization."
            .IsValueType = True
			.IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        sch.Add(o)
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Organization Unit."
            .IsValueType = True
			.IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "ORG"
        End With
        sch.Add(o)
        ' AwardQuestionId is the only property with a KeyPosition, so the key has a single column.
        ' Its number is generated automatically and ahead of time, within 0 to 999999999999.
        o = New LongValuePropertyInfo
        With CType(o, LongValuePropertyInfo)
            .Name = "AwardQuestionId"
            .ColumnName = "AWARD_QUESTION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Question Id"
            .Description = "This value property displays the Award Question Id."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
			.IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
            .IsAvailableforAdvancedSearch=True
        End With
        sch.Add(o)
        ' AwardId is required and allows -999999999999 to 999999999999, unlike the key, which
        ' cannot go below zero. The AwardProgram relationship joins on this value.
        o = New LongValuePropertyInfo
        With CType(o, LongValuePropertyInfo)
            .Name = "AwardId"
            .ColumnName = "AWARD_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Award Id"
            .Description = "This value property displays the Award Id."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(o)
        ' SortOrder is required and defaults to 0; its range is ±9999999999, narrower than the id
        ' ranges.
        o = New LongValuePropertyInfo
        With CType(o, LongValuePropertyInfo)
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sort Order"
            .Description = "This value property displays the Display Order of Questions."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "int"
        End With
        sch.Add(o)
        ' The question text is shown with the caption "Question" and allows up to 4000 characters,
        ' the same as the upper limit of MaxCharactersCount.
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Question"
            .Description = "This value property displays the Description of Question Type."
            .IsValueType = True
			.IsRequired = True
            .MaxLength = 4000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "LONG_MESSAGE_TEXT"
        End With
        sch.Add(o)
        ' ResponseRequiredFlag is the only flag whose default is True; the other boolean
        ' properties default to False.
        o = New BooleanValuePropertyInfo
        With CType(o, BooleanValuePropertyInfo)
            .Name = "ResponseRequiredFlag"
            .ColumnName = "RESPONSE_REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Answer Required"
            .Description = "This value property displays the Response Required Flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        sch.Add(o)
        ' The audit fields split by requirement: AddedBy and AddedOn are required, while ChangedBy
        ' and ChangedOn further down are optional. The user ids allow 20 characters and are
        ' uppercased.
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added this record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        sch.Add(o)
        o = New DateValuePropertyInfo
        With CType(o, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date when the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        sch.Add(o)
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the user that last modified this record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        sch.Add(o)
        o = New DateValuePropertyInfo
        With CType(o, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date when this record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        sch.Add(o)
        ' ConcurrencyId is required, starts at 0 and is bounded at ±999999999999.
        o = New LongValuePropertyInfo
        With CType(o, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        sch.Add(o)
        ' MaxCharactersCount is an Integer limited to 0 through 4000, with a default of 0.
        o = New IntegerValuePropertyInfo
        With CType(o, IntegerValuePropertyInfo)
            .Name = "MaxCharactersCount"
            .ColumnName = "MAX_CHARACTER_COUNT"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Max Characters"
            .Description = "Identifies the maximum number of characters that can be entered for the answer to the question. "
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 4000
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "COUNT_SMALL"
        End With
        sch.Add(o)
        ' AllowMultipleAnswersFlag and AllowCommentsFlag are optional YES_NO booleans that default
        ' to False.
        o = New BooleanValuePropertyInfo
        With CType(o, BooleanValuePropertyInfo)
            .Name = "AllowMultipleAnswersFlag"
            .ColumnName = "ALLOW_MULTIPLE_RESPONSES_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Allow Multiple Answers"
            .Description = "Identifies whether the nominator can enter multiple answers to a question"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        sch.Add(o)
        o = New BooleanValuePropertyInfo
        With CType(o, BooleanValuePropertyInfo)
            .Name = "AllowCommentsFlag"
            .ColumnName = "ALLOW_COMMENTS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Allow Comments"
            .Description = "Identifies whether the nominator can add comments to clarify his response to a question. When set to Y, the question will be displayed with a field for the response as well as a field labeled " & ChrW(&HE2) & ChrW(&H80) & ChrW(&H9C) & "Additional Comments" & ChrW(&HE2) & ChrW(&H80) & ChrW(&H9D) & "."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        sch.Add(o)
        ' Code properties take their allowed values from the subsystem and type given in
        ' Parameters; this one is required and uses subsystem AWD, type QUESTION_TYPE.
        o = New CodePropertyInfo
        With CType(o, CodePropertyInfo)
            .Name = "QuestionTypeCode"
            .ColumnName = "QUESTION_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Question Category"
            .Description = "This code property displays the Question Type Code."
			.IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
            .Parameters.Add(New CodeParameter("Type", "QUESTION_TYPE", False))
        End With
        sch.Add(o)
        ' AnswerTypeCode is the only code property that draws from subsystem APP rather than AWD.
        ' It is required and searchable.
        o = New CodePropertyInfo
        With CType(o, CodePropertyInfo)
            .Name = "AnswerTypeCode"
            .ColumnName = "ANSWER_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Answer Type"
            .Description = "Identifies the type of answer; for example, checkbox, radio button, text, date, etc."
			.IsRequired = True
            .IsAvailableforAdvancedSearch=True
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "APP", False))
            .Parameters.Add(New CodeParameter("TYPE", "QUESTION_ANSWER_TYPE", False))
        End With
        sch.Add(o)
        ' AnswerValidationCode is optional; it selects from AWD ANSWER_VALIDATION codes and is
        ' searchable.
        o = New CodePropertyInfo
        With CType(o, CodePropertyInfo)
            .Name = "AnswerValidationCode"
            .ColumnName = "ANSWER_VALIDATION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Validation Code"
            .Description = "If the answer type is drop-down, checkbox or radio button, the system types and code value to be used to provide valid answer choices is identified here."
            .IsAvailableforAdvancedSearch=True
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
            .Parameters.Add(New CodeParameter("TYPE", "ANSWER_VALIDATION", False))
        End With
        sch.Add(o)
        ' DefaultAnswerSubcode is of type AppSubcode. Its CODE parameter is the only parameter
        ' passed True, and it names the ANSWER_VALIDATION_CODE column of the property above
        ' instead of giving a fixed code.
        o = New CodePropertyInfo
        With CType(o, CodePropertyInfo)
            .Name = "DefaultAnswerSubcode"
            .ColumnName = "DEFAULT_ANSWER_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppSubcode)
            .Caption = "Default Answer"
            .Description = "If the answer type is drop-down, checkbox or radio button, the user can provide a default answer"
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("SUBSYSTEM", "AWD", False))
            .Parameters.Add(New CodeParameter("TYPE", "ANSWER_VALIDATION", False))
            .Parameters.Add(New CodeParameter("CODE", "ANSWER_VALIDATION_CODE", True))
        End With
        sch.Add(o)
        ' AwardProgram has no column. It links to at most one record of the IAwardPrograms
        ' collection (MinOccurs 0, MaxOccurs 1), matched on organization, organization unit and
        ' award id, with values propagated Down.
        o = New ListPropertyInfo
        With CType(o, ListPropertyInfo)
            .Name = "AwardProgram"
			.Type = GetType(CALNENIX.API.AwardInfo.IAwardProgram)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "Award Program"
            .Description = "This list property displays the details for an award program."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Down))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Down))
            .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.Down))
            .Relationship.RelationshipType = RelationshipTypeEnum.Related
            .AccessModifier = AccessModifiers.Private
        End With
        sch.Add(o)
        ' WebQuestionDescription and IsValidationCodesRequired set no ColumnName, unlike the
        ' table-backed properties, and their descriptions call them transient.
        o = New StringValuePropertyInfo
        With CType(o, StringValuePropertyInfo)
            .Name = "WebQuestionDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Web Question Description"
            .Description = "This transient property returns description for question to be display in web."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        sch.Add(o)
        o = New BooleanValuePropertyInfo
        With CType(o, BooleanValuePropertyInfo)
            .Name = "IsValidationCodesRequired"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Has Validation Codes"
            .Description = "Transient property to know whether validation codes are required for question"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = False
        End With
        sch.Add(o)
        ' The schema becomes available to the collection only once it is added here, after every
        ' property has been appended.
        Schemas.Add(sch)
    End Sub

#End Region

#Region " Property Descriptors "


   ''' <summary>
   ''' Returns the property descriptors of the concrete item type rather than of this collection. It
   ''' prefers a public shared PropertyDescriptors method on that type and falls back to
   ''' TypeDescriptor otherwise.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramQuestion))
    ' FlattenHierarchy lets GetMethod also find a public shared PropertyDescriptors method that is
    ' inherited from a base class of the item type.
    Dim x as MethodInfo = t.GetMethod("PropertyDescriptors",BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
    If x is Nothing Then	
        ' When the item type exposes no such method, TypeDescriptor builds the descriptors from
        ' the type's own properties.
        Return TypeDescriptor.GetProperties(t)
    Else
        ' The first Nothing is the target, because the method is shared; the second is an empty
        ' argument list, so a method that takes parameters would make Invoke throw.
        Return CType(x.Invoke(Nothing,Nothing),PropertyDescriptorCollection)
    End If
End Function


#End Region

End Class
End Namespace
