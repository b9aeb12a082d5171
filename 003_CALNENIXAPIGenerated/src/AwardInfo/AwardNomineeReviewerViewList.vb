' Defines a bindable, serializable collection of award nominee reviewer view items, read from the
' AWD_NOMINEE_REVIEWER_VW database view. InitializeClass names the list and resolves its list and
' item interfaces to concrete types. InitializeSchema then uses those interface fields to describe
' every column, key, code lookup and child relationship in a single schema. Typed wrappers over
' the untyped base collection cast items to and from the item interface. Fill narrows loading to
' one NomineeReviewerId through the inherited Filter, and PropertyDescriptors gives binding code
' the item properties without needing an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo
''' <summary>
''' Because the class is marked serializable, it needs the SerializationInfo constructor below so
''' that deserialization can rebuild it through the base class.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of Award Nominee Reviewer View objects")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class AwardNomineeReviewerViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList

    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection; naming, type
    ''' resolution and schema setup happen in the overridden Initialize methods.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name passed here is kept, because InitializeClass applies the default name only when Name
    ''' is still empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization calls this constructor and hands the stored state to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()

        'Generated code
        If Me.Name.Length = 0 Then Me.Name = "AwardNomineeReviewerViewList"
        ' The remaining assignments fill the interface and type fields that the rest of the class
        ' reads. InitializeSchema uses _ListInterface.FullName as the schema name, so it depends
        ' on this method having run first.
        Me.CALNENIXNamespace =  Enumerations.NamespaceEnum.AwardInfo
        Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList)
        ' The concrete list type is looked up from the interface rather than named directly, so
        ' this class refers to its own list and item kinds only through interfaces.
        Me._ListType =  App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewerView)
        ' The item type found here is the same lookup that PropertyDescriptors performs for the
        ' item interface, so both agree on which concrete class the items are.
        Me._ItemType =  App.GetAPITypeForInterface(Me._ItemInterface)
        'End Generated Code

    End Sub

    Public Shadows ReadOnly Property Item( _
            ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0
            ' to 2 return items, while 3 or -1 return Nothing. And evaluates both comparisons,
            ' which is harmless here because neither has side effects.
            If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardNomineeReviewerView)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads only the rows for one nominee reviewer by replacing the current filter with a single
    ''' NomineeReviewerId criterion and then running the ordinary parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal NomineeReviewerId As Long)
        ' The filter is reset first so that criteria left from an earlier fill are not combined
        ' with the new one.
        Me.Filter.Reset()
        ' The filter takes text, so the id is converted with CStr; 42 becomes "42".
        Me.Filter.Add("NomineeReviewerId", CStr(NomineeReviewerId))
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the position of the appended item when the
    ''' base adds one item at the end. For example, adding to a list of 3 gives a count of 4 and
    ''' returns 3.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView) As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList.AddNew
        ' The cast reaches the BindingList(Of IBusinessObject).AddNew that this Shadows member
        ' hides. Calling AddNew on Me without the cast would call this method again and never
        ' return. The result is then narrowed to the item interface.
        Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AwardInfo.IAwardNomineeReviewerView)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList.CreateNew
        ' The object comes from the base factory. Nothing in this method adds it to the list; it
        ' only marks the object as new and returns it typed. AddNew is the path that goes through
        ' the binding list.
        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.AwardInfo.IAwardNomineeReviewerView)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView) _
        Implements CALNENIX.API.AwardInfo.IAwardNomineeReviewerViewList.Remove
        ' Typing the parameter as the item interface means only reviewer view items can be passed
        ' in, and the removal itself is left to the base collection.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the one schema for this list: the view's table name and object type, followed by one
    ''' property description per column or relationship, added in the order shown. The schema is
    ''' registered only at the end, after it is complete.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As Core.ISchema
        Dim PropertyInfo As IPropertyInfo

        Schema = New Core.Schema
        ' Keying the schema by the list interface's full name needs _ListInterface, which
        ' InitializeClass sets.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Award Nominee Reviewer View"
        Schema.TableName = "AWD_NOMINEE_REVIEWER_VW"
        ' The string "False" converts to the Boolean False, so the primary search group is
        ' switched off.
        Schema.UsePrimarySearchGroup = CType("False",Boolean)
        ' Marks the source as a database view rather than a table.
        Schema.DatabaseObjectType =  DatabaseObjectTypeEnum.View

        ' Every value property follows the same pattern: create the typed PropertyInfo, set the
        ' common fields through With, and cast back to the specific subtype for the members only
        ' that subtype has.
        PropertyInfo = New Core.LongValuePropertyInfo
        With PropertyInfo
            .Name = "NomineeReviewerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "NOMINEE_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Nominee Reviewer Id"
            .Description = "Nominee Reviewer Id"
            .IsValueType = True
            .IsRequired = True
            ' NomineeReviewerId is the only property given a KeyPosition, so it alone forms the
            ' key of each row. Fill filters on this same property.
            CType(PropertyInfo, Core.ValuePropertyInfo).KeyPosition = 1
            CType(PropertyInfo, Core.ValuePropertyInfo).DatabaseFillPriority =  DatabasePropertyLoadPriority.Medium
            CType(PropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
            ' The allowed range is 0 to 999999999999, and the other NUMERIC_ID properties here use
            ' the same range, except AwardReviewerId.
            CType(PropertyInfo, Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropertyInfo)


        ' The date properties set no IsRequired and no range, so they carry only name, column and
        ' type.
        PropertyInfo = New Core.DateValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewDueDate"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_DUE_DATE"
            .Type = GetType(Date)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Review Due Date"
            .Description = "Review Due Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.LongValuePropertyInfo
        With PropertyInfo
            .Name = "NomineeId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "NOMINEE_ID"
            .Type = GetType(Long)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Nominee Id"
            .Description = "Nominee Id"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
            CType(PropertyInfo, Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.StringValuePropertyInfo
        With PropertyInfo
            .Name = "NomineeMasterCustomerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "NOMINEE_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Nominee Master Customer Id"
            .Description = "Nominee Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            ' The length limit comes from the runtime parameters rather than a fixed number, so
            ' customer ids follow whatever length the application is configured with. The rules
            ' below ask for upper case and left padding with the character '0'.
            CType(PropertyInfo, Core.StringValuePropertyInfo).MaxLength =  App.ApplicationRuntimeParameters.CustomerIDLength
            CType(PropertyInfo, Core.StringValuePropertyInfo).Capitalization =  CapitalizationRuleEnum.Uppercase
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingDirection =  StringPaddingDirectionEnum.LeftPad
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingCharacter = "0"c
            ' The padding prefix is set to an empty string and does not change how the value is
            ' read.
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(PropertyInfo)

        ' The sub-customer id pairs with the master customer id above. It is a required Integer
        ' with no MinValue or MaxValue set.
        PropertyInfo = New Core.IntegerValuePropertyInfo
        With PropertyInfo
            .Name = "NomineeSubCustomerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "NOMINEE_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Nominee Sub Customer Id"
            .Description = "Nominee Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.StringValuePropertyInfo
        With PropertyInfo
            .Name = "NomineeLabelName"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "NOMINEE_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Nominee Label Name"
            .Description = "Nominee Label Name"
            .IsValueType = True
            ' The label name is optional and limited to 80 characters, while AwardName below is
            ' required and allows 255.
            CType(PropertyInfo, Core.StringValuePropertyInfo).MaxLength = 80
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.LongValuePropertyInfo
        With PropertyInfo
            .Name = "AwardId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_ID"
            .Type = GetType(Long)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Id"
            .Description = "Award Id"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
            CType(PropertyInfo, Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.StringValuePropertyInfo
        With PropertyInfo
            .Name = "AwardName"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_NAME"
            .Type = GetType(String)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Name"
            .Description = "Award Name"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.StringValuePropertyInfo).MaxLength = 255
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.StringValuePropertyInfo
        With PropertyInfo
            .Name = "AwardReviewerInstructions"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_REVIEWER_INSTRUCTIONS"
            .Type = GetType(String)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Reviewer Instructions"
            .Description = "Award Reviewer Instructions"
            .IsValueType = True
            ' The reviewer instructions allow up to 2000 characters and are not required.
            CType(PropertyInfo, Core.StringValuePropertyInfo).MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(PropertyInfo)

        ' The Yes/No flags default to False and are not marked required, so a row with no value
        ' reads as False.
        PropertyInfo = New Core.BooleanValuePropertyInfo
        With PropertyInfo
            .Name = "AwardUsePointOfContactFlag"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_USE_POINT_OF_CONTACT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Use Point Of Contact"
            .Description = "Award Use Point Of Contact"
            .IsValueType = True
            CType(PropertyInfo, Core.BooleanValuePropertyInfo).DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.LongValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewProcessId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_PROCESS_ID"
            .Type = GetType(Long)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Review Process Id"
            .Description = "Review Process Id"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
            CType(PropertyInfo, Core.LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.StringValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewerMasterCustomerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEWER_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Reviewer Master Customer Id"
            .Description = "Reviewer Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.StringValuePropertyInfo).MaxLength =  App.ApplicationRuntimeParameters.CustomerIDLength
            CType(PropertyInfo, Core.StringValuePropertyInfo).Capitalization =  CapitalizationRuleEnum.Uppercase
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingDirection =  StringPaddingDirectionEnum.LeftPad
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingCharacter = "0"c
            CType(PropertyInfo, Core.StringValuePropertyInfo).PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.IntegerValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewerSubCustomerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEWER_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Reviewer Sub Customer Id"
            .Description = "Reviewer Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.LongValuePropertyInfo
        With PropertyInfo
            .Name = "AwardReviewerId"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Reviwers Id"
            .Description = "Award Reviewer Id"
            .IsValueType = True
            .IsRequired = True
            CType(PropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
            CType(PropertyInfo, Core.LongValuePropertyInfo).MaxValue = 99999999
            ' The upper bound here is 99999999, which is narrower than the 999999999999 used for
            ' the other ids.
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.BooleanValuePropertyInfo
        With PropertyInfo
            .Name = "AwardQuestionsRequiredFlag"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_QUESTIONS_REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Questions Required"
            .Description = "Award Questions Required Flag"
            .IsValueType = True
            CType(PropertyInfo, Core.BooleanValuePropertyInfo).DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.BooleanValuePropertyInfo
        With PropertyInfo
            .Name = "AwardAttachmentsRequiredFlag"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "AWARD_ATTACHMENTS_REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Award Attachments Required"
            .Description = "Award Attachments Required Flag"
            .IsValueType = True
            CType(PropertyInfo, Core.BooleanValuePropertyInfo).DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.DateValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewProcessBeginDate"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_PROCESS_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Review Process Begin Date"
            .Description = "Review Process Begin Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(PropertyInfo)

        PropertyInfo = New Core.DateValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewProcessEndDate"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_PROCESS_END_DATE"
            .Type = GetType(Date)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Review Process End Date"
            .Description = "Review Process End Date"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(PropertyInfo)

        ' Code properties are typed as AppCode and marked CodeProperty instead of NormalProperty.
        ' The two parameters added below pick the code set, here subsystem AWD and type
        ' REVIEW_STAGE.
        PropertyInfo = New Core.CodePropertyInfo
        With PropertyInfo
            .Name = "ReviewStageCode"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_STAGE_CODE"
            .IsValueType = True
            .PropertyType =  PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.AppCode)
            .Caption = "Review Stage"
            .Description = "Review Stage"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            CType(PropertyInfo, Core.CodePropertyInfo).Parameters.Add(new CodeParameter("Subsystem", "AWD", False))
            CType(PropertyInfo, Core.CodePropertyInfo).Parameters.Add(new CodeParameter("Type", "REVIEW_STAGE", False))
        End With
        Schema.Add(PropertyInfo)

        ' Same pattern as ReviewStageCode, but the Type parameter selects REVIEW_STATUS.
        PropertyInfo = New Core.CodePropertyInfo
        With PropertyInfo
            .Name = "ReviewStatusCode"
            CType(PropertyInfo, Core.ValuePropertyInfo).ColumnName = "REVIEW_STATUS_CODE"
            .IsValueType = True
            .PropertyType =  PropertyTypeEnum.CodeProperty
            .Type = GetType(Core.AppCode)
            .Caption = "Review Status Code"
            .Description = "Review Status Code"
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            CType(PropertyInfo, Core.CodePropertyInfo).Parameters.Add(new CodeParameter("Subsystem", "AWD", False))
            CType(PropertyInfo, Core.CodePropertyInfo).Parameters.Add(new CodeParameter("Type", "REVIEW_STATUS", False))
        End With
        Schema.Add(PropertyInfo)

        ' ReviewerInfo is a child collection, not a column. It has no ColumnName, and IsValueType
        ' is False, and the relationship below defines how it links to this row.
        PropertyInfo = New Core.ListPropertyInfo
        With PropertyInfo
            .Name = "ReviewerInfo"
            .Type = GetType( CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
            .PropertyType =  PropertyTypeEnum.ListProperty
            .Caption = "Reviewer Info"
            .Description = "Reviewer Info"
            .IsValueType = False
            CType(PropertyInfo, Core.ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewers)
            CType(PropertyInfo, Core.ListPropertyInfo).Relationship.MinOccurs = 0
            ' MinOccurs 0 and MaxOccurs 1 allow at most one related reviewer record per view row,
            ' and none at all is allowed.
            CType(PropertyInfo, Core.ListPropertyInfo).Relationship.MaxOccurs = 1
            ' The view's NomineeReviewerId is matched to the child's AwardNomineeReviewerId.
            ' Propagation is set to TwoWay, so this link can pass the value in both directions.
            CType(PropertyInfo, Core.ListPropertyInfo).Relationship.Add(New RelationshipPair("NomineeReviewerId", "AwardNomineeReviewerId", True, ValuePropogationFlags.TwoWay))
            CType(PropertyInfo, Core.ListPropertyInfo).Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(PropertyInfo)

        ' Unlike the value properties above, no ColumnName is set here, and the property defaults
        ' to 0.
        PropertyInfo = New Core.DecimalValuePropertyInfo
        With PropertyInfo
            .Name = "ReviewAverageScore"
            .Type = GetType(Decimal)
            .PropertyType =  PropertyTypeEnum.NormalProperty
            .Caption = "Review Average Score"
            .Description = "Review Average Score"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            CType(PropertyInfo, Core.DecimalValuePropertyInfo).DefaultValue = 0
        End With
        Schema.Add(PropertyInfo)


        ' Adding the completed schema to Schemas is the last step, so the list's registered schema
        ' includes every property defined above.
        Me.Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Shared, so binding code can get the item properties without building a list or an item. It
    ''' asks the concrete item type first and falls back to standard reflection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Let the class file do most of the work and return the property
        Dim mi As System.Reflection.MethodInfo
        ' The item interface is resolved with the same lookup InitializeClass uses, so the
        ' descriptors describe the class that the list actually holds.
        Dim apiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeReviewerView))

        ' The search covers public static methods, including those inherited from base classes
        ' through FlattenHierarchy. If several public static overloads with this name exist,
        ' GetMethod raises an ambiguity error rather than choosing one.
        mi = apiType.GetMethod("PropertyDescriptors", _
            System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

        If mi Is Nothing Then
            ' With no such method, the properties come from TypeDescriptor inspecting the concrete
            ' type itself.
            Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
        Else
            ' Static and parameterless, so it is invoked with no target and no arguments, and the
            ' result is cast to the descriptor collection type.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class
End Namespace
