' A typed collection of abstract call submission type instruction business objects, built on
' BusinessObjectCollection. It also describes the table and columns its items map to.
' InitializeClass names the collection and looks up the concrete list and item types from their
' interfaces through [Global].App.GetAPITypeForInterface. InitializeSchema builds one Schema of
' column definitions plus a unique constraint and registers it in Schemas. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap the base members and cast to
' IAbstractCallSubmissionTypeInstruction. Fill by id resets the shared Filter and adds the id
' condition before calling the base Fill.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Linq

Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Enumerations

Namespace AbstractInfo

  ''' <summary>
  ''' A collection of Abstract Call Submission Type Instruction objects
  ''' </summary>
  <Serializable()> _
  <ComponentModel.Description("A collection of Abstract Call Submission Type Instruction objects")> _
  <ComponentModel.ListBindable(True)> _
  <ComponentModel.Bindable(True)> _
  Public Class AbstractCallSubmissionTypeInstructions
    Inherits BusinessObjectCollection
    Implements IAbstractCallSubmissionTypeInstructions

#Region " Constructors "

    ''' <summary>
    ''' Create an empty AbstractCallSubmissionTypeInstructions object which will have the default access criteria.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Create an empty AbstractCallSubmissionTypeInstructions object with a specific access criteria.
    ''' </summary>
    ''' <param name="OrgId">The OrgId used as restraint criteria.</param>
    ''' <param name="OrgUnitId">The OrgUnitId used as restraint criteria.</param>
    Public Sub New(
        ByVal OrgId As System.String,
        ByVal OrgUnitId As System.String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Create an AbstractCallSubmissionTypeInstructions object with a specific name and parent object.
    ''' </summary>
    ''' <param name="Name">Name of the object.</param>
    ''' <param name="ParentObject">Reference to the parent object.</param>
    Public Sub New(
        ByVal Name As String,
        ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialize an AbstractCallSubmissionTypeInstructions object from the stream.
    ''' </summary>
    ''' <param name="info">The SerializationInfo to read data from.</param>
    ''' <param name="context">The StreamingContext to read data from.</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Formatters call a constructor with this signature when deserializing a type that uses
      ' custom serialization. All state reading is left to the base constructor.
      MyBase.New(info, context)
    End Sub


#End Region ' Constructors

#Region " BusinessObjectCollection Overrides "

    ''' <summary>
    ''' Sets up the identity of the collection for the base class: its name, its namespace enum, and
    ''' the list and item types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name given through the name and parent constructor is kept. Only an empty name is
      ' replaced with the default class name.
      If Me.Name.Length = 0 Then
        Me.Name = "AbstractCallSubmissionTypeInstructions"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
      _ListInterface = GetType(IAbstractCallSubmissionTypeInstructions)
      ' The concrete list type is resolved at run time from the interface, so the class actually
      ' used is whatever the application maps IAbstractCallSubmissionTypeInstructions to, which
      ' may not be this class.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAbstractCallSubmissionTypeInstruction)
      ' The item type is resolved the same way. PropertyDescriptors below also goes through this
      ' mapping rather than naming a concrete item class.
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region ' BusinessObjectCollection Overrides

#Region " AbstractCallSubmissionTypeInstructions Methods "

    ''' <summary>
    ''' Get an Abstract Call Submission Type Instruction item from the collection by its index.
    ''' </summary>
    ''' <param name="nIndex">The index of the Abstract Call Submission Type Instruction item to retrieve.</param>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractCallSubmissionTypeInstruction Implements IAbstractCallSubmissionTypeInstructions.Item
      Get
        ' An index out of range gives Nothing instead of an exception. With 3 items, indexes 0 to
        ' 2 return items, while 3 or -1 return Nothing, so callers must check for Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IAbstractCallSubmissionTypeInstruction)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the collection restricted to one instruction id, using the shared Filter that the
    ''' parameterless Fill reads.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractCallSubmissionTypeInstructionId As System.Int64)
      ' Reset comes first so that conditions left over from an earlier fill are not combined with
      ' the id condition.
      Filter.Reset()
      Filter.Add("AbstractCallSubmissionTypeInstructionId", AbstractCallSubmissionTypeInstructionId)
      Fill()
    End Sub


#End Region ' AbstractCallSubmissionTypeInstructions Methods

#Region " IBindingList Implementation "

    ''' <summary>
    ''' Add a new Abstract Call Submission Type Instruction to the collection.
    ''' </summary>
    ''' <param name="Item">The Abstract Call Submission Type Instruction to add.</param>
    Public Overloads Function Add(ByVal Item As IAbstractCallSubmissionTypeInstruction) As Integer Implements IAbstractCallSubmissionTypeInstructions.Add
      MyBase.Add(Item)
      ' The returned index is Count - 1 after the base Add, which assumes the item was appended at
      ' the end. A collection holding 4 items returns 4 for the new one.
      Return Me.Count - 1
    End Function


    ''' <summary>
    ''' Add a new Abstract Call Submission Type Instruction to the collection.
    ''' </summary>
    Public Overloads Function AddNew() As IAbstractCallSubmissionTypeInstruction Implements IAbstractCallSubmissionTypeInstructions.AddNew
      ' DirectCast requires the object from the base AddNew to implement the item interface. Any
      ' other type raises InvalidCastException rather than returning Nothing.
      Return DirectCast(MyBase.AddNew(), IAbstractCallSubmissionTypeInstruction)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself on the
    ''' created object before returning it through the item interface.
    ''' </summary>
    Public Function CreateNew() As IAbstractCallSubmissionTypeInstruction
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      ' The flag is set before the object is handed out, so the caller receives it already marked
      ' as new.
      Item.IsNewObjectFlag = True
      Return CType(Item, IAbstractCallSubmissionTypeInstruction)
    End Function


    ''' <summary>
    ''' Remove a Abstract Call Submission Type Instruction from the collection.
    ''' </summary>
    ''' <param name="Item">The Abstract Call Submission Type Instruction to remove.</param>
    Public Overloads Sub Remove(ByVal Item As IAbstractCallSubmissionTypeInstruction) Implements IAbstractCallSubmissionTypeInstructions.Remove
      MyBase.Remove(Item)
    End Sub

#End Region ' IBindingList Implementation

#Region " Schema "

    ''' <summary>
    ''' Initialize the schema for this object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' One property info per column. Each is filled in and added to the schema in the order
      ' below, and that order sets the order of the schema entries.
      Dim AbstractCallCodeProperty As StringValuePropertyInfo
      Dim AbstractCallSubmissionTypeInstructionIdProperty As LongValuePropertyInfo
      Dim AddedByProperty As StringValuePropertyInfo
      Dim AddedOnProperty As DateValuePropertyInfo
      Dim ChangedByProperty As StringValuePropertyInfo
      Dim ChangedOnProperty As DateValuePropertyInfo
      Dim CommentsProperty As StringValuePropertyInfo
      Dim ConcurrencyIdProperty As LongValuePropertyInfo
      Dim InstructionCaptionTextProperty As StringValuePropertyInfo
      Dim InstructionTextProperty As StringValuePropertyInfo
      Dim InstructionTypeCodeProperty As CodePropertyInfo
      Dim LanguageProperty As StringValuePropertyInfo
      Dim OrganizationIdProperty As StringValuePropertyInfo
      Dim OrganizationUnitIdProperty As StringValuePropertyInfo

      ' Initialize a new Schema
      Dim Schema As ISchema = New Schema()

      ' Set up the schema
      Schema.Name = Me._ListInterface.FullName
      ' These settings tie the schema to the ABS_CALL_SUBMISSION_TYPE_INSTRUCTION table, as a
      ' table rather than another database object type.
      Schema.ItemCaption = "Abstract Call Submission Type Instruction"
      Schema.TableName = "ABS_CALL_SUBMISSION_TYPE_INSTRUCTION"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' AbstractCallSubmissionTypeInstructionId
      AbstractCallSubmissionTypeInstructionIdProperty = New LongValuePropertyInfo()
      Dim SubmissionTypeCodeProperty As StringValuePropertyInfo
      With AbstractCallSubmissionTypeInstructionIdProperty
        .Name = "AbstractCallSubmissionTypeInstructionId"
        .ColumnName = "ABS_CALL_SUBMISSION_TYPE_INSTRUCTION_ID"
        .Type = GetType(Global.System.Int64)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Abstract Call Submission Type Instruction Id"
        .Description = "Abstract Call Submission Type Instruction Id"
        .IsValueType = True
        ' The id is auto-numbered with the number generated upfront. It is required, read-only on
        ' update but not on insert, and has KeyPosition 1. It is the only property in this schema
        ' with a key position.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        ' The range 0 to 999999999999 allows up to 12 decimal digits, well inside Int64.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(AbstractCallSubmissionTypeInstructionIdProperty)

      ' OrganizationId
      OrganizationIdProperty = New StringValuePropertyInfo()
      With OrganizationIdProperty
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        ' The organization and unit ids are read-only on insert as well as on update, unlike the
        ' id. Both hold at most 8 characters, capitalized throughout, and share the ORG type
        ' reference.
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationIdProperty)

      ' OrganizationUnitId
      OrganizationUnitIdProperty = New StringValuePropertyInfo()
      With OrganizationUnitIdProperty
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationUnitIdProperty)

      ' AbstractCallCode
      AbstractCallCodeProperty = New StringValuePropertyInfo()
      With AbstractCallCodeProperty
        .Name = "AbstractCallCode"
        .ColumnName = "ABS_CALL_CODE"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Abstract Call Code"
        .Description = "Abstract Call Code"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        ' The abstract call code and the submission type code below are both required 24-character
        ' values. Both are read-only on insert and update and use the PRODUCT_CODE type reference.
        .MaxLength = 24
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "PRODUCT_CODE"
      End With
      Schema.Add(AbstractCallCodeProperty)

      ' SubmissionTypeCode
      SubmissionTypeCodeProperty = New StringValuePropertyInfo()
      With SubmissionTypeCodeProperty
        .Name = "SubmissionTypeCode"
        .ColumnName = "SUBMISSION_TYPE_CODE"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Submission Type Code"
        .Description = "Submission Type Code"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnInsert = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "PRODUCT_CODE"
      End With
      Schema.Add(SubmissionTypeCodeProperty)

      ' Language
      LanguageProperty = New StringValuePropertyInfo()
      ' Language has no read-only flags, so it can change on update even though it is part of the
      ' unique constraint. It is limited to 6 characters, all capitalized.
      With LanguageProperty
        .Name = "Language"
        .ColumnName = "LANGUAGE"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Language"
        .Description = "Language"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 6
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "LANGUAGE_CODE"
      End With
      Schema.Add(LanguageProperty)

      ' InstructionCaptionText
      InstructionCaptionTextProperty = New StringValuePropertyInfo()
      ' The caption, instruction text and comments are the optional text columns, with no
      ' IsRequired. Their maximum lengths are 100, 2000 and 255 characters.
      With InstructionCaptionTextProperty
        .Name = "InstructionCaptionText"
        .ColumnName = "INSTRUCTION_CAPTION_TEXT"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Instruction Caption Text"
        .Description = "Instruction Caption Text"
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "COMMENTS_SHORT"
      End With
      Schema.Add(InstructionCaptionTextProperty)

      ' InstructionText
      InstructionTextProperty = New StringValuePropertyInfo()
      With InstructionTextProperty
        .Name = "InstructionText"
        .ColumnName = "INSTRUCTION_TEXT"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Instruction Text"
        .Description = "Instruction Text"
        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "COMMENTS_LONG"
      End With
      Schema.Add(InstructionTextProperty)

      ' Comments
      CommentsProperty = New StringValuePropertyInfo()
      With CommentsProperty
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      Schema.Add(CommentsProperty)

      ' AddedOn
      AddedOnProperty = New DateValuePropertyInfo()
      ' AddedOn and AddedBy are required. ChangedOn and ChangedBy below are optional, and both
      ' user columns allow at most 20 capitalized characters.
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Global.System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "datetime"
      End With
      Schema.Add(AddedOnProperty)

      ' AddedBy
      AddedByProperty = New StringValuePropertyInfo()
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "USER_ID"
      End With
      Schema.Add(AddedByProperty)

      ' ChangedOn
      ChangedOnProperty = New DateValuePropertyInfo()
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Global.System.DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "datetime"
      End With
      Schema.Add(ChangedOnProperty)

      ' ChangedBy
      ChangedByProperty = New StringValuePropertyInfo()
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(Global.System.String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "USER_ID"
      End With
      Schema.Add(ChangedByProperty)

      ' ConcurrencyId
      ConcurrencyIdProperty = New LongValuePropertyInfo()
      ' The concurrency id is required, defaults to 0, and is bounded to the same 0 to
      ' 999999999999 range as the key.
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Global.System.Int64)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.[Public]
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(ConcurrencyIdProperty)

      ' InstructionTypeCode
      InstructionTypeCodeProperty = New CodePropertyInfo()
      ' This is the only code property in the schema. It is typed as AppCode instead of a plain
      ' string, and it is read-only on update but not on insert.
      With InstructionTypeCodeProperty
        .Name = "InstructionTypeCode"
        .ColumnName = "INSTRUCTION_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(Global.CALNENIX.API.Core.AppCode)
        .Caption = "Instruction Type Code"
        .Description = "Instruction Type Code"
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.[Public]
        ' The two CodeParameter entries, Type INSTRUCTION_TYPE and Subsystem ABS, are attached to
        ' the property so the allowed codes are narrowed to that code type within that subsystem.
        .Parameters.Add(New CodeParameter("Type", "INSTRUCTION_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
      End With
      Schema.Add(InstructionTypeCodeProperty)

      ' UNIQUE CONSTRAINT 
      Schema.UniqueConstraints.Add(New PropertyInfoList())
      ' Together, organization, unit, abstract call code, submission type code, instruction type
      ' code and language must be unique. Two rows may share all of these but one, for example
      ' differing only in language.
      With Schema.UniqueConstraints(Schema.UniqueConstraints.Count - 1)
        .Add(Schema("OrganizationId"))
        .Add(Schema("OrganizationUnitId"))
        .Add(Schema("AbstractCallCode"))
        .Add(Schema("SubmissionTypeCode"))
        .Add(Schema("InstructionTypeCode"))
        .Add(Schema("Language"))
      End With

      ' Until this line runs, the finished schema is not registered with the collection's Schemas.
      Schemas.Add(Schema)
    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Get a collection of PropertyDescriptor objects describing the
    ''' properties of the AbstractCallSubmissionTypeInstruction object.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Lets the concrete item type supply its own descriptors, and falls back to standard
      ' component model reflection when it has none.
      Dim MethodInstance As System.Reflection.MethodInfo
      Dim APIType As Type = [Global].App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeInstruction))
      ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
      ' item type be found as well. If more than one overload matches the name, GetMethod throws
      ' AmbiguousMatchException.
      MethodInstance = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If MethodInstance Is Nothing Then
        ' With no such method, the descriptors are the public properties that TypeDescriptor
        ' reports for the concrete item type.
        Return ComponentModel.TypeDescriptor.GetProperties(APIType)
      Else
        ' The method is invoked as shared with no arguments, so it must take no parameters. Its
        ' result must be a PropertyDescriptorCollection or the CType conversion fails.
        Return CType(MethodInstance.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region ' Property Descriptors

  End Class

End Namespace
