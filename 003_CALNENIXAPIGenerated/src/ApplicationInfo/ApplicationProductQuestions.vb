' Keeps a typed, bindable list of application product question objects on top of
' BusinessObjectCollection, casting the base class's untyped results to the question interface.
' InitializeClass picks the collection name and namespace and looks up the concrete list and item
' types from their interfaces. InitializeSchema then describes the APP_PRODUCT_QUESTION table: its
' columns, its code lookups and two parent-child links. InitializeSchema reads _ListInterface, so
' InitializeClass must already have run when it is called. Loading goes through Filter: Fill(id)
' replaces the criteria and then calls the parameterless Fill. PropertyDescriptors hands off to
' the concrete item type through reflection.
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core


Namespace ApplicationInfo


#Region " ApplicationProductQuestions Object "

''' <summary>
''' Collection for IApplicationProductQuestion items that implements IApplicationProductQuestions;
''' its typed members only cast or forward to the base collection.
''' </summary>
<Serializable(), _
Description("A collection of Application Product Question objects"), _
ListBindable(true), Bindable(true)> _
Public Class ApplicationProductQuestions
    Inherits BusinessObjectCollection
    Implements API.ApplicationInfo.IApplicationProductQuestions


#Region " Constructors "

    ''' <summary>
    ''' Each constructor passes its arguments unchanged to the matching base constructor and adds no
    ''' setup of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the serialized state and context go straight to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Business Methods "


#Region " InitializeClass "

    ''' <summary>
    ''' Fills in the identity of the collection: its name, its namespace, and the list and item
    ''' types it works with.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A name already set is kept; only an empty name is replaced by the default.
        If Name.Length = 0 Then
            Name = "ApplicationProductQuestions"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(API.ApplicationInfo.IApplicationProductQuestions)
        ' The concrete list type is looked up from its interface rather than fixed here, so it is
        ' whatever type that lookup returns for the interface.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.ApplicationInfo.IApplicationProductQuestion)
        ' The item type is resolved the same way; the item interface is also what Item, AddNew and
        ' CreateNew cast their results to.
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region


#Region " Named Methods "

#End Region


#Region " Item "

    ''' <summary>
    ''' Default indexer that returns the item cast to the question interface.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationProductQuestion
        Get
            ' Out-of-range indexes return Nothing instead of throwing; e.g. with 3 items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex <= (Me.Items.Count - 1) Then
                ' DirectCast fails with InvalidCastException if the stored object does not
                ' implement the question interface.
                Item = DirectCast(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationProductQuestion)
            Else
                Item = Nothing
            End If
        End Get
    End Property

#End Region

#Region " Fill "

    ''' <summary>
    ''' This collection fill method is overloaded to allow data filling based
    ''' on object SearchCriteria from the ApplicationProductQuestion business class.
    ''' </summary>
    ''' <param name="ApplicationProductQuestionId">Search value for the ApplicationProductQuestionId property.</param>
    Public Overridable Overloads Sub Fill(ByVal ApplicationProductQuestionId As Long)

        ' Clearing the filter first stops criteria left over from an earlier fill from narrowing
        ' this search.
        Filter.Reset()
        ' After this step the filter holds exactly one criterion; e.g. Fill(42) searches on
        ' ApplicationProductQuestionId = 42 only.
        Filter.Add("ApplicationProductQuestionId", ApplicationProductQuestionId)
        ' The parameterless Fill does the actual load, using the filter built just above.
        Fill()

    End Sub

#End Region


#Region " Add "

    ''' <summary>
    ''' Typed Add for the interface; its return value is an index into the collection.
    ''' </summary>
    Public Overloads Function Add(Item As API.ApplicationInfo.IApplicationProductQuestion) As Integer Implements API.ApplicationInfo.IApplicationProductQuestions.Add

        MyBase.Add(Item)
        ' The index is worked out as Count - 1 after the add; e.g. adding to a collection of 2
        ' items returns 2.
        Return MyBase.Count - 1

    End Function

#End Region

#Region " AddNew "

    Public Overloads Function AddNew() As API.ApplicationInfo.IApplicationProductQuestion Implements API.ApplicationInfo.IApplicationProductQuestions.AddNew
        ' The object from the base AddNew is cast to the question interface; a type that does not
        ' implement it raises InvalidCastException.
        Return DirectCast(MyBase.AddNew, API.ApplicationInfo.IApplicationProductQuestion)
    End Function

#End Region

#Region " Create "

    Public Function CreateNew() As API.ApplicationInfo.IApplicationProductQuestion Implements API.ApplicationInfo.IApplicationProductQuestions.CreateNew
        Dim objNew As IBusinessObject
        ' Builds the object through the base factory, then sets its new-object flag before
        ' returning it.
        objNew = MyBase.BaseCreateNew()
        ' Callers get the object already marked as new, without having to set the flag themselves.
        objNew.IsNewObjectFlag = True
        Return DirectCast(objNew, API.ApplicationInfo.IApplicationProductQuestion)
    End Function

#End Region


#Region " Remove "

    ''' <summary>
    ''' Forwards to the base Remove with the typed item.
    ''' </summary>
    Public Overloads Sub Remove(Item As API.ApplicationInfo.IApplicationProductQuestion) Implements API.ApplicationInfo.IApplicationProductQuestions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region


#Region " Move "

    Public Overridable Overloads Sub Move(ApplicationProductQuestionId As Long, MoveUp As Boolean) Implements API.ApplicationInfo.IApplicationProductQuestions.Move
        ' In this class Move always throws NotImplementedException; it is Overridable, so a
        ' subclass can supply its own.
        Throw New NotImplementedException(" Move is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Builds one schema that maps each property to its column or relationship, then adds it to
    ''' Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim objSchema As Core.ISchema

        objSchema = New Schema
        ' The schema is keyed by the list interface's full name, so _ListInterface must be set
        ' before this runs or this line fails with a null reference.
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Application Product Question"
        objSchema.TableName = "APP_PRODUCT_QUESTION"
        ' CBool("False") parses to False, so the primary search group is switched off for this
        ' collection.
        objSchema.UsePrimarySearchGroup = CBool("False")
        objSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' Each property block below follows the same pattern: Name is the property, ColumnName the
        ' table column, and TypeRef, caption and the flags describe the value.
        Dim ApplicationQuestionIdProperty As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo()

        With ApplicationQuestionIdProperty
            .Name = "ApplicationQuestionId"
            .ColumnName = "APP_QUESTION_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Application Question Id"
            .Description = "Application Question Id"
            .IsValueType = CBool("True")
            ' Required foreign-key value that the QuestionInfo relationship further down joins on.
            .IsRequired = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"


        End With

        objSchema.Add(ApplicationQuestionIdProperty)


        Dim ProductIdProperty As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo()

        With ProductIdProperty
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = CBool("True")
            ' Required product key that the ProductInfo relationship joins on; RateStructure's
            ' PRODUCT_ID lookup parameter also names this column.
            .IsRequired = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"


        End With

        objSchema.Add(ProductIdProperty)


        Dim QuestionTextProperty As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()

        With QuestionTextProperty
            .Name = "QuestionText"
            .ColumnName = "QUESTION_TEXT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Question Text"
            .Description = "Question Text"
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            ' Question text is required and has a maximum length of 255 characters.
            .MaxLength = CInt("255")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"


        End With

        objSchema.Add(QuestionTextProperty)


        Dim SortOrderProperty As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo()

        With SortOrderProperty
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Sort Order"
            .Description = "Sort Order"
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            ' Sort order is required and defaults to 0 when no value is given.
            .DefaultValue = 0
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SORT_ORDER"


        End With

        objSchema.Add(SortOrderProperty)


        Dim AnswerRequiredFlagProperty As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo()

        With AnswerRequiredFlagProperty
            .Name = "AnswerRequiredFlag"
            .ColumnName = "ANSWER_REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Answer Required"
            .Description = "Answer Required"
            .IsValueType = CBool("True")
            ' Defaults to True and, unlike most flags here, is not marked required.
            .DefaultValue = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"


        End With

        objSchema.Add(AnswerRequiredFlagProperty)


        Dim AddedByProperty As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()

        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            .MaxLength = CInt("20")
            ' Limited to 20 characters and set to uppercase capitalization.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"


        End With

        objSchema.Add(AddedByProperty)


        Dim AddedOnProperty As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo()

        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            ' Date.Today.Date is read when this schema is built, so the default is the date of
            ' that call, with no time of day.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"


        End With

        objSchema.Add(AddedOnProperty)


        Dim ChangedByProperty As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()

        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = CBool("True")
            ' Unlike AddedBy, the changed-by user is optional but has the same 20-character
            ' uppercase rule.
            .MaxLength = CInt("20")
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"


        End With

        objSchema.Add(ChangedByProperty)


        Dim ChangedOnProperty As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo()

        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            ' Optional, like ChangedBy, because a record that has never been changed has no change
            ' date.
            .TypeRef = "datetime"


        End With

        objSchema.Add(ChangedOnProperty)


        Dim ConcurrencyId As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()

        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            ' Concurrency value is kept as a string of at most 9 characters and starts at "0".
            .DefaultValue = "0"
            .MaxLength = CInt("9")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"


        End With

        objSchema.Add(ConcurrencyId)


        Dim StartDateProperty As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo()

        With StartDateProperty
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Start Date"
            .Description = "Start Date"
            .IsValueType = CBool("True")
            ' The start date is required, while the end date below is optional, so a question may
            ' have no end.
            .IsRequired = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"


        End With

        objSchema.Add(StartDateProperty)


        Dim EndDateProperty As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo()

        With EndDateProperty
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "End Date"
            .Description = "End Date"
            .IsValueType = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"


        End With

        objSchema.Add(EndDateProperty)


        Dim AllowMultipleAnswersFlag As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo()

        With AllowMultipleAnswersFlag
            .Name = "AllowMultipleAnswersFlag"
            .ColumnName = "ALLOW_MULTIPLE_ANSWERS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Allow Multiple Answers"
            .Description = "Allow Multiple Answers"
            .IsValueType = CBool("True")
            ' Defaults to False, so by default a question takes a single answer.
            .DefaultValue = CBool("False")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"


        End With

        objSchema.Add(AllowMultipleAnswersFlag)


        Dim ActiveFlagProperty As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo()

        With ActiveFlagProperty
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Active"
            .Description = "Active Flag"
            .IsValueType = CBool("True")
            ' No default value or required flag is set for the active flag.
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"


        End With

        objSchema.Add(ActiveFlagProperty)


        ' Primary key of the table: key position 1, auto-numbered and generated before the insert.
        Dim ApplicationProductQuestionIdProperty As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo()

        With ApplicationProductQuestionIdProperty
            .Name = "ApplicationProductQuestionId"
            .ColumnName = "APP_PRODUCT_QUESTION_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Application Product Question Id"
            .Description = "Application Product Question Id"
            .IsValueType = CBool("True")
            .IsAutoNumbered = CBool("True")
            ' The number is generated up front, so the id is available before the row is saved.
            .IsNumberGeneratedUpfront = CBool("True")
            .IsRequired = CBool("True")
            ' Read-only on update, so once a row exists its key stays the same.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' Very high fill priority, as other parts of the schema depend on this key.
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.VeryHigh
            .MinValue = CLng("0")
            ' Valid range is 0 to 999999999999, i.e. up to 12 digits.
            .MaxValue = CLng("999999999999")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"


        End With

        objSchema.Add(ApplicationProductQuestionIdProperty)


        Dim ApplicationQuestionCodeProperty As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo()

        With ApplicationQuestionCodeProperty
            .Name = "ApplicationQuestionCode"
            .ColumnName = "APP_QUESTION_CODE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Application Queston"
            .Description = ""
            .IsValueType = CBool("True")
            .IsRequired = CBool("True")
            ' Required question code of at most 24 characters.
            .MaxLength = CInt("24")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"


        End With

        objSchema.Add(ApplicationQuestionCodeProperty)


        ' Code property with a Type parameter fixed to QUESTION_CATEGORY; its Subsystem parameter
        ' names Subsystem with the flag True, the same form used for parameters naming
        ' ANSWER_VALIDATION_CODE and PRODUCT_ID.
        Dim QuestionCategoryCodeProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With QuestionCategoryCodeProperty
            .Name = "QuestionCategoryCode"
            .ColumnName = "QUESTION_CATEGORY_CODE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppCode)
            .Caption = "Question Category"
            .Description = "Question Category"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "QUESTION_CATEGORY", False))
            .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
        End With

        objSchema.Add(QuestionCategoryCodeProperty)


        ' Subsystem is itself a code property of type AppSubsystem with no parameters; the
        ' category, validation and default answer lookups name it.
        Dim SubsystemProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With SubsystemProperty
            .Name = "Subsystem"
            .ColumnName = "Subsystem"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppSubsystem)
            .Caption = "Subsystem"
            .Description = "Subsystem"
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With

        objSchema.Add(SubsystemProperty)


        Dim AnswerTypeCodeProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With AnswerTypeCodeProperty
            .Name = "AnswerTypeCode"
            .ColumnName = "ANSWER_TYPE_CODE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppCode)
            .Caption = "Answer Type"
            .Description = "Answer Type"
            .IsRequired = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            ' Unlike the category lookup, the answer type passes the fixed value APP for Subsystem
            ' with the flag False.
            .Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
        End With

        objSchema.Add(AnswerTypeCodeProperty)


        Dim AnswerValidationCodeProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With AnswerValidationCodeProperty
            .Name = "AnswerValidationCode"
            .ColumnName = "ANSWER_VALIDATION_CODE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppCode)
            .Caption = "Answer Validation"
            .Description = "Answer Validation"
            .AccessModifier = Enumerations.AccessModifiers.Public
            ' Validation lookup uses the QUESTION_ANSWER type and names Subsystem in the same way
            ' as the category lookup.
            .Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER", False))
            .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
        End With

        objSchema.Add(AnswerValidationCodeProperty)


        ' Subcode property with a third Code parameter naming ANSWER_VALIDATION_CODE, which ties
        ' the default answer to the validation code column defined just above.
        Dim DefaultAnswerSubcodeProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With DefaultAnswerSubcodeProperty
            .Name = "DefaultAnswerSubcode"
            .ColumnName = "DEFAULT_ANSWER_SUBCODE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppSubcode)
            .Caption = "Default Answer Subcode"
            .Description = "Default Answer Subcode"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "QUESTION_ANSWER", False))
            .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
            .Parameters.Add(New CodeParameter("Code", "ANSWER_VALIDATION_CODE", True))
        End With

        objSchema.Add(DefaultAnswerSubcodeProperty)


        Dim PresentationCodeProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        ' Required code with fixed Subsystem APP and Type PRESENTATION; these are its only
        ' parameters.
        With PresentationCodeProperty
            .Name = "PresentationCode"
            .ColumnName = "PRESENTATION_CODE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.AppCode)
            .Caption = "When to Present"
            .Description = ""
            .IsRequired = CBool("True")
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "PRESENTATION", False))
        End With

        objSchema.Add(PresentationCodeProperty)


        ' Typed as QuestionnaireRateStructureList instead of AppCode; its only parameter names the
        ' PRODUCT_ID column.
        Dim RateStructureProperty As Core.CodePropertyInfo = New Core.CodePropertyInfo()

        With RateStructureProperty
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .IsValueType = CBool("True")
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(Core.QuestionnaireRateStructureList)
            .Caption = "Rate Structure"
            .Description = "This code property displays the Rate Structure."
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))


        End With

        objSchema.Add(RateStructureProperty)


        ' List property with no column, linking each question row to at most one
        ' IApplicationQuestion (0 to 1) by matching ApplicationQuestionId on both sides.
        Dim QuestionInfoProperty As Core.ListPropertyInfo = New Core.ListPropertyInfo()

        With QuestionInfoProperty
            .Name = "QuestionInfo"
            .Type = GetType(API.ApplicationInfo.IApplicationQuestion)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "QuestionInfo"
            .Description = ""
            .IsValueType = CBool("False")
            .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationQuestions)
            .Relationship.MinOccurs = CInt("0")
            .Relationship.MaxOccurs = CInt("1")
            ' The pair maps this schema's ApplicationQuestionId to the target's
            ' ApplicationQuestionId, so that property must be defined in this schema.
            .Relationship.Add(New RelationshipPair("ApplicationQuestionId", "ApplicationQuestionId", True, Enumerations.ValuePropogationFlags.Single))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = Enumerations.AccessModifiers.Public

        End With

        objSchema.Add(QuestionInfoProperty)


        ' Second parent-child link, to at most one IProduct, matched on ProductId in the same way.
        Dim ProductInfoProperty As Core.ListPropertyInfo = New Core.ListPropertyInfo()

        With ProductInfoProperty
            .Name = "ProductInfo"
            .Type = GetType(API.ProductInfo.IProduct)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "ProductInfo"
            .Description = ""
            .IsValueType = CBool("False")
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
            .Relationship.MinOccurs = CInt("0")
            .Relationship.MaxOccurs = CInt("1")
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Single))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = Enumerations.AccessModifiers.Public

        End With

        objSchema.Add(ProductInfoProperty)

        ' Boolean property with no ColumnName, unlike the column-backed properties above; it
        ' defaults to False.
        Dim IsValidationCodesRequired As New Core.BooleanValuePropertyInfo

        With IsValidationCodesRequired
            .Name = "IsValidationCodesRequired"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Normal
            .Caption = "Has Validation Codes"
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .DefaultValue = False
        End With

        objSchema.Add(IsValidationCodesRequired)

        ' The schema is added only after all of its properties have been added.
        Me.Schemas.Add(objSchema)

    End Sub

#End Region



    ''' <summary>
    ''' Shadows the base's shared PropertyDescriptors and returns the descriptors of the concrete
    ''' item type resolved from the item interface.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim myType As Type
        Dim myMethod As System.Reflection.MethodInfo

        myType = App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationProductQuestion))
        ' FlattenHierarchy with Static and Public also finds a public static PropertyDescriptors
        ' method inherited by the concrete type.
        myMethod = myType.GetMethod("PropertyDescriptors", _
        Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' When the concrete type has no such method, the default component-model descriptors for
        ' that type are returned.
        If myMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(myType)
        Else
            ' The method is static and takes no arguments, so Invoke gets no target and no
            ' parameters; its result is cast to PropertyDescriptorCollection.
            Return DirectCast(myMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class


#End Region


End Namespace
