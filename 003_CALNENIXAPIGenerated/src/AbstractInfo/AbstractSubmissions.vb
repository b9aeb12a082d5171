' Provides the typed, bindable list of submission records and the metadata behind every item in
' it. The class declares no fields of its own. InitializeClass records the list and item
' interfaces and resolves their concrete types through App. InitializeSchema turns those settings
' into one schema of column properties, code-table properties and child lists over ABS_SUBMISSION,
' then hands it to the base Schemas. The typed members wrap the base collection by casting between
' IAbstractSubmission and IBusinessObject, and the keyed Fill narrows Me.Filter before it calls
' the base Fill.
Imports System.Collections.Generic
Imports system.xml
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo

''' <summary>
''' Bindable list of submission records over the ABS_SUBMISSION table. It is marked Serializable, so
''' the SerializationInfo constructor below must stay. The schema built in InitializeSchema sets the
''' columns, code lists and child lists every item exposes.
''' </summary>
<Serializable(), System.ComponentModel.DescriptionAttribute("A collection of Abstract Submission objects"), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class AbstractSubmissions
    Inherits BusinessObjectCollection
    Implements IAbstractSubmissions
#Region " Class Factory "
    ''' <summary>
    ''' Parameterless constructor with no code of its own. No constructor in this class calls
    ''' InitializeClass or InitializeSchema, so any call to them comes from the base collection.
    ''' </summary>
    Public Sub New()
        MyBase.new()
    End Sub
    ''' <summary>
    ''' Sends the organization and organization unit to the base collection. The schema makes both
    ''' values read-only on insert and update.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' OrgId and OrgUnitId are passed on unchanged, with no length or case check here. The
        ' schema still limits both properties to 8 characters and upper case, so values that break
        ' those rules reach the base as given.
        MyBase.new(OrgId, OrgUnitId)

    End Sub
    ''' <summary>
    ''' Keeps the given Name. InitializeClass only sets its default name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, _
         ByVal ParentObject As IBusinessObject)
        ' ParentObject goes straight to the base. This class keeps no reference to it and never
        ' reads it again.
        MyBase.new(Name, ParentObject)
    End Sub
	''' <summary>
	''' Deserialization constructor. It hands the stream straight to the base, which restores the
	''' state.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The class declares no fields, so there is nothing of its own to read back from info.
        ' Everything restored comes from the base constructor.
        MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' InitializeSchema reads _ListInterface.FullName to name the schema, so _ListInterface must be
    ''' set here before the schema is built. Me.Name must not be Nothing, because the check calls
    ''' .Length on it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A name given through the Name/ParentObject constructor wins. The default applies only
        ' when no name was given.
        If Me.Name.Length = 0 Then Me.Name = "AbstractSubmissions"
        ' The namespace value matches the AbstractInfo Namespace block that wraps this class. It
        ' is fixed here, not passed in by a constructor.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
        ' _ListInterface does two jobs. It is the lookup key for _ListType on the next line, and
        ' it supplies the name the schema later takes, so it must stay the interface this class
        ' implements.
        Me._ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissions)
        ' The concrete list and item types come from the interface mapping in App, not from a type
        ' named here. A missing mapping shows up here.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        ' Item, AddNew and CreateNew all cast to this interface. Any object the base hands back
        ' must implement it, or the CType throws InvalidCastException.
        Me._ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmission)
        ' Must run after _ItemInterface is assigned on the line above. In the other order, the
        ' lookup would get whatever _ItemInterface held before.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " Collection Properties/Methods "


    ''' <summary>
    ''' Valid indexes run from 0 to Count - 1. Any other index returns Nothing instead of throwing,
    ''' so callers must check the result. With 3 items, index 3 or -1 gives Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAbstractSubmission Implements IAbstractSubmissions.Item
        Get
            ' Both comparisons are evaluated because And does not short-circuit. Neither
            ' comparison can throw, so the outcome is the same as with AndAlso. The bound is
            ' Items.Count of the base list.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' MyBase.Item returns the stored object and CType gives it the typed interface. An
                ' element that does not implement IAbstractSubmission makes the cast throw; it
                ' does not return Nothing.
                Return CType(MyBase.Item(nIndex), IAbstractSubmission)
            End If

            ' Reached only for an index outside the range. An in-range slot holding Nothing also
            ' comes back as Nothing through the cast above, so a Nothing result alone does not
            ' show which case happened.
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Loads the one submission with this key into the list. If no row matches, the list is left
    ''' with no loaded row for it.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionId As Long) Implements IAbstractSubmissions.Fill

        ' Clearing the filter first stops criteria left from an earlier Fill from narrowing this
        ' lookup to no rows.
        Me.Filter.Reset()
        ' The filter key is the schema Name of the key property, not its column ABS_SUBMISSION_ID,
        ' so renaming that property means changing this string too. For example, Fill(42) leaves
        ' one criterion: AbstractSubmissionId equal to 42.
        Me.Filter.Add("AbstractSubmissionId", AbstractSubmissionId)
        ' Calls the parameterless base Fill, which this overload relies on to read Me.Filter.
        ' Overloads keeps that base member in reach. Overridable lets a subclass replace this
        ' keyed lookup.
        Me.Fill()

    End Sub

    ''' <summary>
    ''' Returns the index as Count - 1 after the add. Adding to a list of 4 items returns 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IAbstractSubmission) As Integer Implements IAbstractSubmissions.Add
        ' The widening cast lets the base Add take the item. Call discards any return value of the
        ' base Add, so the index below is worked out again from Count.
        Call MyBase.Add(CType(Item, IBusinessObject))
        ' This result assumes the base appends the item at the end. It always names the last
        ' position, so reading Item at this index returns the last element of the list.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creates the item through the base AddNew. Unlike CreateNew, this method does not set
    ''' IsNewObjectFlag itself.
    ''' </summary>
    Public Overloads Function AddNew() As IAbstractSubmission Implements IAbstractSubmissions.AddNew
        ' The base result is cast to the typed interface, so an item of another type from the base
        ' AddNew throws here instead of coming back as Nothing.
        Return CType(MyBase.AddNew(), IAbstractSubmission)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag on it before returning it as
    ''' IAbstractSubmission.
    ''' </summary>
    Public Overloads Function CreateNew() As IAbstractSubmission Implements IAbstractSubmissions.CreateNew
        ' BaseCreateNew hands back an IBusinessObject. That is the view on which IsNewObjectFlag
        ' is set on the next line, before any typed cast is made.
        Dim oBus As IBusinessObject = MyBase.BaseCreateNew()
        oBus.IsNewObjectFlag = True
        ' If the created object does not implement IAbstractSubmission, this cast throws after the
        ' flag has already been set on it.
        Return CType(oBus, IAbstractSubmission)
    End Function

    ''' <summary>
    ''' The item is passed to the base as IBusinessObject. Removal and its effect on saving follow
    ''' the base collection's rules.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IAbstractSubmission) Implements IAbstractSubmissions.Remove
        Call MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


#End Region

#Region " Schema "
    ''' <summary>
    ''' Describes every column, code list and child list of a submission. Property names given here
    ''' are the names the RelationshipPair entries below refer to. Renaming one without its pairs
    ''' breaks the links.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()


        ' These holders are reused. Each one gets a New instance before every use, so adding a
        ' property to os never changes one added earlier through the same variable.
        Dim oProp As StringValuePropertyInfo
        Dim MyProp As StringValuePropertyInfo
        Dim oListProp As ListPropertyInfo
        ' The schema is built locally and reaches the base only through Schemas.Add at the end of
        ' this method.
        Dim os As ISchema = New Core.Schema
        ' The schema takes the list interface's full name, so this depends on InitializeClass
        ' having run first.
        os.Name = Me._ListInterface.FullName
        ' ItemCaption names a single item in the singular, while Name carries the full name of the
        ' list interface.
        os.ItemCaption = "Abstract Submission"
        ' Every ColumnName below is a column of this table. The only exceptions are the properties
        ' at the end that set no ColumnName.
        os.TableName = "ABS_SUBMISSION"
        ' Table tells the schema that TableName is a plain table and not another kind of database
        ' object.
        os.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


        ' Sole key column, at KeyPosition 1. Every one-to-many child list below joins on this
        ' value alone.
        Dim oMyProp As LongValuePropertyInfo
        oMyProp = New LongValuePropertyInfo

        With oMyProp
            ' Name is the identifier that code, the Fill filter and the RelationshipPair entries
            ' use. ColumnName is the physical column. The two are kept apart on every property.
            .Name = "AbstractSubmissionId"
            .ColumnName = "ABS_SUBMISSION_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Abstract Submission Id"
            .Description = "This value property displays the system generated unique Abstract Submission ID."
            ' IsValueType is True for every column, code and transient property here. It is False
            ' for each child list below.
            .IsValueType = True
            ' Auto-numbered and flagged to be generated up front. The ChildrenOnly pairs below
            ' link to this value as the parent key.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            ' Read-only on update, so a saved submission keeps its key and its child rows stay
            ' attached.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' MinValue 0 rules out negative keys, so a key of -1 is out of range.
            .MinValue = 0L
            ' 999999999999 is the largest 12-digit value, far inside the Long range. The same
            ' bounds are used for the other NUMERIC_ID and CONCURRENCY_ID fields.
            .MaxValue = 999999999999L
            ' Viewable is the AccessModifier set on every property and list in this schema.
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "NUMERIC_ID"
            ' Advanced search is switched on for only three properties: this key, AcceptedFlag and
            ' TransferredFlag.
            .IsAvailableforAdvancedSearch = True
        End With

        os.Add(oMyProp)

        ' OrganizationId, OrganizationUnitId, AbstractCallCode and SubmissionTypeCode together
        ' match one call submission type in AbstractCallSubmissionTypeInfo. All four are required
        ' and read-only on both insert and update.
        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Organization Id"
            .Description = "This value property identifies identify the organization that owns the call submission type to which the submission is being submitted."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            ' Both ORG fields allow 8 characters, so a 9-character organization id is over
            ' MaxLength.
            .MaxLength = 8
            ' Values are held in upper case, as for the other ORG, SUBSYSTEM_CODE, CODE_CODE and
            ' USER_ID fields here.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "ORG"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Organization Unit Id"
            .Description = "This value property identifies identify the organization unit that owns the call submission type to which the submission is being submitted."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "ORG"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' AbstractCallCode allows 24 characters and, unlike the ORG fields, sets no
            ' Capitalization rule.
            .Name = "AbstractCallCode"
            .ColumnName = "ABS_CALL_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Abstract Call Code"
            .Description = "This value property identifies the call for papers or call for participation related to the call submission type to which the submission is being submitted."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            ' The PRODUCT_CODE TypeRef is shared by AbstractCallCode, SubmissionTypeCode,
            ' AcceptedForParentProduct and AcceptedForProductCode, and each of the four has
            ' MaxLength 24.
            .TypeRef = "PRODUCT_CODE"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "SubmissionTypeCode"
            .ColumnName = "SUBMISSION_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Submission Type Code"
            .Description = "This value property identifies the call Submission Type Code for the call submission type to which the submission is being submitted."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "PRODUCT_CODE"
        End With

        os.Add(MyProp)

        ' Optional, with no IsRequired. Related submissions share this value, and its range is the
        ' same as the key's.
        Dim MyLongValueProp As LongValuePropertyInfo
        MyLongValueProp = New LongValuePropertyInfo
        With MyLongValueProp
            ' No RelationshipPair uses this property. It groups submissions by a shared value
            ' only, and no child list hangs off it.
            .Name = "AbstractRelatedSubmissionId"
            .ColumnName = "ABS_RELATED_SUBMISSION_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Abstract Related Submission Id"
            .Description = "This value property is used to group related submissions to facilitate author or reviewer collaboration"
            .IsValueType = True
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "NUMERIC_ID"
        End With

        os.Add(MyLongValueProp)


        Dim MyDateValueProp As DateValuePropertyInfo
        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            ' Not required and not read-only, so a new submission may leave the date empty. The
            ' rule against WebSubmissionBeginDate appears only in the description; nothing in this
            ' schema compares the two dates.
            .Name = "SubmissionDate"
            .ColumnName = "SUBMISSION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Submission Date"
            .Description = "This value property identifies the date the submission was submitted to the call submission type for consideration.  This is set by the system, not by the user.  Must be greater than or equal to the WebSubmissionBeginDate"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        ' This flag defaults to True. The other flags in this schema default to False.
        Dim MyBooleanValueProp As BooleanValuePropertyInfo
        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "ConsiderForOtherTypeFlag"
            .ColumnName = "CONSIDER_FOR_OTHER_TYPE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Consider For Other Type Flag"
            .Description = "This value property indicates that the author would like the paper considered for a different presentation format if the paper is not approved for the original submission type."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        ' AcceptedForProductId is the join value for AbstractCallSubmissionTypeProductLinkInfo,
        ' ProductInfo and SubscriptionIssueInfo, where it maps to ProductId.
        MyLongValueProp = New LongValuePropertyInfo
        With MyLongValueProp
            ' No IsRequired and no DefaultValue, unlike IssueSequence and SupplementSequence,
            ' which join the subscription issue together with this value.
            .Name = "AcceptedForProductId"
            .ColumnName = "ACCEPTED_FOR_PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Accepted For Product Id"
            .Description = "This value property identifies the product ID of the product for which the submission was accepted.  "
            .IsValueType = True
            ' Read-only on insert, like the other accepted-for and publication fields. These are
            ' not set when a submission is first created.
            .IsReadOnly.OnInsert = True
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "NUMERIC_ID"
        End With

        os.Add(MyLongValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' AcceptedForParentProduct and AcceptedForProductCode are text fields kept beside the
            ' numeric AcceptedForProductId. No RelationshipPair uses either of them.
            .Name = "AcceptedForParentProduct"
            .ColumnName = "ACCEPTED_FOR_PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Accepted For Parent Product"
            .Description = "This value property identifies the parent product of the product for which the submission was accepted."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "PRODUCT_CODE"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "AcceptedForProductCode"
            .ColumnName = "ACCEPTED_FOR_PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Accepted For Product Code"
            .Description = "This value property identifies the product code of the product for which the submission was accepted"
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "PRODUCT_CODE"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "AcceptedForProductSubsystem"
            .ColumnName = "ACCEPTED_FOR_PRODUCT_SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Accepted For Product Subsystem"
            .Description = "This value property identifies the subsystem of the product for which the submission was accepted.  "
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            ' Subsystem values allow at most 4 characters in upper case. The code properties below
            ' each pass the subsystem ABS as a parameter.
            .MaxLength = 4
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "SUBSYSTEM_CODE"
        End With

        os.Add(MyProp)

        ' Together with AcceptedForProductId, this value and SupplementSequence match one
        ' subscription issue through IssueSeq and SupplementSeq. Both default to 0 and are
        ' required.
        MyLongValueProp = New LongValuePropertyInfo
        With MyLongValueProp
            .Name = "IssueSequence"
            .ColumnName = "ISSUE_SEQ"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Issue Sequence"
            .Description = "This value property displays the issue sequence, in an submission, that the submission will be pbulished."
            .IsValueType = True
            .IsRequired = True
            ' Required but read-only on insert, so on insert the value can come only from the
            ' default of 0.
            .IsReadOnly.OnInsert = True
            .DefaultValue = 0
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "NUMERIC_ID"
        End With

        os.Add(MyLongValueProp)

        MyLongValueProp = New LongValuePropertyInfo
        With MyLongValueProp
            .Name = "SupplementSequence"
            .ColumnName = "SUPPLEMENT_SEQ"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Supplement Sequence"
            .Description = "This value property displays the supplement sequence, in an submission, that the submission will be pbulished."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .DefaultValue = 0
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "NUMERIC_ID"
        End With

        os.Add(MyLongValueProp)

        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            ' Read-only on insert but neither required nor defaulted. It is not part of the
            ' SubscriptionIssueInfo join, which matches on the product id and the two sequences.
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date, in an submission, that the submission will be pbulished."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        ' PageNumber is stored as text of up to 8000 characters, not as a number.
        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "PageNumber"
            .ColumnName = "PAGE_NUMBER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Page Number"
            .Description = "This value property displays the page number, in an submission, that the submission will be pbulished."
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "varchar"
        End With

        os.Add(MyProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' AlternateSubmissionNumber and PageNumber are the two 8000-character fields. Only
            ' this one can be written on insert. No uniqueness setting appears in the schema,
            ' whatever the description says.
            .Name = "AlternateSubmissionNumber"
            .ColumnName = "ALTERNATE_SUBMISSION_NUMBER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Alternate Submission Number"
            .Description = "This value property is used to record a unique number to identify a submission, such as a poster number, platform number, etc."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "varchar"
        End With

        os.Add(MyProp)

        ' Required minute count from 0 to 99999, the largest five-digit value. Defaults to 0.
        Dim MyIntegerValueProp As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
        With MyIntegerValueProp
            .Name = "LengthInMinutes"
            .ColumnName = "LENGTH_IN_MINUTES"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Length In Minutes"
            .Description = "This value property identifies the length of the presentation in minutes a presentation will be."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COUNT_SMALL"
        End With

        os.Add(MyIntegerValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' Title is the longest required text at 500 characters. The other required strings are
            ' the ORG fields, AbstractCallCode, SubmissionTypeCode, AddedBy and PrimaryTopicCode.
            .Name = "Title"
            .ColumnName = "TITLE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Title"
            .Description = "This value property displays the title of the submission."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 500
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With

        os.Add(MyProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            ' Read-only on insert, so a new submission starts from the default False. Only a later
            ' update can set it.
            .Name = "SubmissionDisclosureReceivedFlag"
            .ColumnName = "SUBMISSION_DISCLOSURE_RECEIVED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Submission Disclosure Received Flag"
            .Description = "This value property identifies that disclosure information was received about the submission.  "
            .IsValueType = True
            .IsReadOnly.OnInsert = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            ' PermissionToRecordFlag, PermissionToPublishFlag and PermissionToPhotographFlag share
            ' one shape: optional, writable on insert and update, and defaulting to False.
            .Name = "PermissionToRecordFlag"
            .ColumnName = "PERMISSION_TO_RECORD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Permission To Record Flag"
            .Description = "This value property indicates that the authors have given their permission to record the presentation of the submission."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "PermissionToPublishFlag"
            .ColumnName = "PERMISSION_TO_PUBLISH_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Permission To Publish Flag"
            .Description = "This value property indicates that the authors have given their permission for the submission to be published."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "PermissionToPhotographFlag"
            .ColumnName = "PERMISSION_TO_PHOTOGRAPH_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Permission To Photograph Flag"
            .Description = "This value property indicates that the authors have given their permission for the submission presentation to be photographed or filmed."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' EditorComments and Comments both use COMMENTS_LONG with MaxLength 2000, and neither
            ' is required.
            .Name = "EditorComments"
            .ColumnName = "EDITOR_COMMENTS"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Editor Comments"
            .Description = "This value property is used to track additional thoughts and ideas from the editor or administrator regarding the decision made about the submission."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COMMENTS_LONG"
        End With

        os.Add(MyProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "FinalistFlag"
            .ColumnName = "FINALIST_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Finalist Flag"
            .Description = "This value property identifies submissions that were or are in the finalist stage of consideration."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            ' AcceptedFlag is a plain Boolean column. Nothing in the schema ties setting it to the
            ' accepted-for product fields or to AcceptedAsSubmissionTypeCode.
            .Name = "AcceptedFlag"
            .ColumnName = "ACCEPTED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Accepted Flag"
            .Description = "This value property identifies submissions that have been accepted for the call submission type.  "
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With

        os.Add(MyBooleanValueProp)

        ' The reviewer counts share the COUNT_SMALL range of 0 to 99999 and all default to 0. All
        ' but the minimum are read-only on insert.
        MyIntegerValueProp = New IntegerValuePropertyInfo
        With MyIntegerValueProp
            ' The minimum is the one reviewer count that can be written on insert, so it can be
            ' set when the submission is created.
            .Name = "MinNumberOfRequiredReviewers"
            .ColumnName = "MIN_NUMBER_OF_REQUIRED_REVIEWERS"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Min Number Of Required Reviewers"
            .Description = "This value property identifies the minimum number of reviewers needed for the submission type."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COUNT_SMALL"
        End With

        os.Add(MyIntegerValueProp)

        MyIntegerValueProp = New IntegerValuePropertyInfo
        With MyIntegerValueProp
            .Name = "NumberOfAcceptedReviewers"
            .ColumnName = "NUMBER_OF_ACCEPTED_REVIEWERS"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Number Of Accepted Reviewers"
            .Description = "This value property identifies the number of reviewers who have accepted to review the submission."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COUNT_SMALL"
        End With

        os.Add(MyIntegerValueProp)

        MyIntegerValueProp = New IntegerValuePropertyInfo
        With MyIntegerValueProp
            .Name = "NumberOfCompletedReviews"
            .ColumnName = "NUMBER_OF_COMPLETED_REVIEWS"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Number Of Completed Reviews"
            .Description = "This value property identifies the number of reviewers who have completed their review of the submission."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COUNT_SMALL"
        End With

        os.Add(MyIntegerValueProp)


        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "RequiresStaffActionFlag"
            .ColumnName = "REQUIRES_STAFF_ACTION_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Requires Staff Action Flag"
            .Description = "This value property is set by the system to make staff members aware that action is needed for the submission."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Comments"
            .Description = "This value property allows for optional comments to be entered about the submission."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COMMENTS_LONG"
        End With

        os.Add(MyProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "FinalReviewCompletedFlag"
            .ColumnName = "FINAL_REVIEW_COMPLETED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Final Review Completed Flag"
            .Description = "This value property displays whether or not a final review has been completed for th submission."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "TransferredFlag"
            .ColumnName = "TRANSFERRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Transferred Flag"
            .Description = "This value property identifies when the submission has been transferred from the Abstracts and Submissions subsystem to a meeting or publication product in Personify.  "
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
            .IsAvailableforAdvancedSearch = True
        End With

        os.Add(MyBooleanValueProp)

        MyBooleanValueProp = New BooleanValuePropertyInfo
        With MyBooleanValueProp
            .Name = "FinalDecisionFlag"
            .ColumnName = "FINAL_DECISION_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Final Decision Flag"
            .Description = "This value property displays whether a final decision has been made about the submission."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "YES_NO"
        End With

        os.Add(MyBooleanValueProp)

        ' AddedOn and AddedBy are required. ChangedOn and ChangedBy are not.
        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            .Name = "AddedOn"
            ' The audit columns ADDDATE, ADDOPER, MODDATE and MODOPER do not follow the property
            ' names AddedOn, AddedBy, ChangedOn and ChangedBy. Filters and relationships use the
            ' property names.
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "USER_ID"
        End With

        os.Add(MyProp)

        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "USER_ID"
        End With

        os.Add(MyProp)

        ' Required concurrency value with the same 0 to 999999999999 range as the key.
        MyLongValueProp = New LongValuePropertyInfo
        With MyLongValueProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "CONCURRENCY_ID"
        End With

        os.Add(MyLongValueProp)

        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            ' ExternalStatusDate and InternalStatusDate are optional and sit apart from
            ' ExternalStatusCode and InternalStatusCode further down. Nothing in this schema
            ' updates a date when its code changes.
            .Name = "ExternalStatusDate"
            .ColumnName = "EXTERNAL_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "External Status Date"
            .Description = "This value property identifies the last date that the external status was updated.  "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        MyDateValueProp = New DateValuePropertyInfo
        With MyDateValueProp
            .Name = "InternalStatusDate"
            .ColumnName = "INTERNAL_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Internal Status Date"
            .Description = "This value property identifies the last date that the internal status was updated.  "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "datetime"
        End With

        os.Add(MyDateValueProp)

        MyProp = New StringValuePropertyInfo
        With MyProp
            ' Stored as an upper-case string with TypeRef CODE_CODE, not as a CodePropertyInfo. It
            ' therefore carries no Type or Subsystem parameters like the status codes below.
            .Name = "PrimaryTopicCode"
            .ColumnName = "PRIMARY_TOPIC_CODE"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Primary Topic Code"
            .Description = "This code property identifies the primary topic area for the purpose of organizing submissions into groups for review and then for scheduling program tracks, if the submission will be presented at a conference."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "CODE_CODE"
        End With

        os.Add(MyProp)

        MyIntegerValueProp = New IntegerValuePropertyInfo
        With MyIntegerValueProp
            .Name = "NumberOfInvitedReviewers"
            .ColumnName = "NUMBER_OF_INVITED_REVIEWERS"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Number Of Invited Reviewers"
            .Description = "This value property displays the number of reviewers invited to review the submission."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "COUNT_SMALL"
        End With

        os.Add(MyIntegerValueProp)

        ' This is the only property here with a DatabaseFillPriority, and it is set to Low.
        Dim myDecimalProp As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
        With myDecimalProp
            ' The only Decimal property. It sets no bounds, no IsRequired and an empty
            ' Description.
            .Name = "SubmissionAverageScore"
            .ColumnName = "SUBMISSION_AVERAGE_SCORE"
            .Type = GetType(Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Submission Average Score"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Low
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            .TypeRef = "PERCENTAGE"
        End With

        os.Add(myDecimalProp)

        ' A code property takes its allowed values from the code list chosen by the Type and
        ' Subsystem parameters. A Type string that matches no list leaves the property with no
        ' valid codes.
        Dim dnvp_ExternalStatusCode As CodePropertyInfo = New CodePropertyInfo
        ' Type is AppCode, not String, and PropertyType is CodeTable, not Local. These two
        ' settings set the code properties apart from the plain columns above.
        With dnvp_ExternalStatusCode
            .Name = "ExternalStatusCode"
            .ColumnName = "EXTERNAL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "External Status Code"
            .Description = "This value property identifies the status of the submission in the review process that is shown to authors.  "
            ' ExternalStatusCode is the only required code property. The other code lists may be
            ' left empty.
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            ' Each code property passes a Type and a Subsystem parameter. Subsystem is ABS in
            ' every one, so only the Type string tells the code lists apart.
            .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
        End With

        os.Add(dnvp_ExternalStatusCode)

        Dim dnvp_ExternalStatusReasonCode As CodePropertyInfo = New CodePropertyInfo
        With dnvp_ExternalStatusReasonCode
            ' Optional. The schema does not tie it to any particular ExternalStatusCode value, so
            ' it may be set or left empty whatever the status is.
            .Name = "ExternalStatusReasonCode"
            .ColumnName = "EXTERNAL_STATUS_REASON_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "External Status Reason Code"
            .Description = "This code property identifies the reason a submission was rejected.  "

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS_REASON"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))

        End With

        os.Add(dnvp_ExternalStatusReasonCode)

        ' This code also joins AcceptedAbstractCallSubmissionTypeInfo, where it stands in for
        ' SubmissionTypeCode.
        Dim dnvp_AcceptedAsSubmissionTypeCode As CodePropertyInfo = New CodePropertyInfo
        With dnvp_AcceptedAsSubmissionTypeCode
            .Name = "AcceptedAsSubmissionTypeCode"
            .ColumnName = "ACCEPTED_AS_SUBMISSION_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Accepted As Submission Type Code"
            .Description = "This code identifies whether the submission was accepted for a different submission type."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            ' The SUBMISSION_TYPE list gives the allowed values.
            ' AcceptedAbstractCallSubmissionTypeInfo then pairs this code with SubmissionTypeCode
            ' of the call submission types, so a code that is valid in the list may still match no
            ' call submission type.
            .Parameters.Add(New CodeParameter("Type", "SUBMISSION_TYPE"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))

        End With

        os.Add(dnvp_AcceptedAsSubmissionTypeCode)

        Dim dnvp_Category As CodePropertyInfo = New CodePropertyInfo
        With dnvp_Category
            ' CategoryCode and ExpertiseLevelCode follow the same optional pattern as the reason
            ' code, each with its own Type string.
            .Name = "CategoryCode"
            .ColumnName = "CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Category Code"
            .Description = "This code property allows the organization to categorize submissions according to the organization’s needs."

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            .Parameters.Add(New CodeParameter("Type", "CATEGORY"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))


        End With

        os.Add(dnvp_Category)

        Dim dnvp_ExpertiseLevel As CodePropertyInfo = New CodePropertyInfo
        With dnvp_ExpertiseLevel
            .Name = "ExpertiseLevelCode"
            .ColumnName = "EXPERTISE_LEVEL_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Expertise Level Code"
            .Description = "This code property identifies the expertise level of the submitted material to inform the potential audience. "

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            .Parameters.Add(New CodeParameter("Type", "EXPERTISE_LEVEL"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))

        End With

        os.Add(dnvp_ExpertiseLevel)

        Dim dnvp_Recommendation As CodePropertyInfo = New CodePropertyInfo
        With dnvp_Recommendation
            .Name = "LeadReviewerRecommendationCode"
            .ColumnName = "LEAD_RVWR_RECOMMENDATION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Lead Reviewer Recommendation Code"
            .Description = "This code property is used to record the review board chair's recommendation for the submission."
            ' Read-only on insert, so a new submission cannot carry a lead reviewer
            ' recommendation.
            .IsReadOnly.OnInsert = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable

            .Parameters.Add(New CodeParameter("Type", "LEAD_RVWR_RECOMMENDATION"))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))

        End With

        os.Add(dnvp_Recommendation)

        ' The local variable name differs from the property Name. The schema records only the
        ' Name, InternalStatusCode.
        Dim dnvp_ReviewStatus As CodePropertyInfo = New CodePropertyInfo
        With dnvp_ReviewStatus
            .Name = "InternalStatusCode"
            .ColumnName = "INTERNAL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeTable
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Internal Status Code"
            .Description = "This code property identifies the status of the submission in the review process.  "

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
            ' The parameters are added Subsystem first here, the reverse of the other code
            ' properties. Each CodeParameter carries its own name with its value.
            .Parameters.Add(New CodeParameter("Subsystem", "ABS"))
            .Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS"))

        End With
        os.Add(dnvp_ReviewStatus)

        ' One-to-one child joined on all four fields of the call submission type. MinOccurs 0 and
        ' MaxOccurs 1 allow zero or one match.
        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractCallSubmissionTypeInfo"
            ' Type is the item interface, while TargetCollectionInterface is the list interface,
            ' so even a one-to-one child is reached through a collection of its kind.
            .Type = GetType(IAbstractCallSubmissionType)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            ' Each child list leaves Caption empty except the revision status list, which repeats
            ' its own name.
            .Caption = ""
            .Description = "This list property displays information about the submission type."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' In each pair the first name is a property of this schema and the second is the
            ' matching property of the target list.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
            .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True))
            .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' Same four-field match as the call submission type, with AcceptedForProductId mapped to
        ' ProductId as a fifth pair. A submission with no accepted product id has no value for
        ' that pair.
        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractCallSubmissionTypeProductLinkInfo"
            .Type = GetType(IAbstractCallSubmissionTypeProductLink)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays information about the product linked to the call."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypeProductLinks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Every RelationshipPair in this schema passes True as its third argument.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
            .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True))
            .Relationship.Add(New RelationshipPair("SubmissionTypeCode", "SubmissionTypeCode", True))
            ' Of the five pairs, only this one uses a different name on the target side: the
            ' submission's AcceptedForProductId matches ProductId.
            .Relationship.Add(New RelationshipPair("AcceptedForProductId", "ProductId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' Joins the product on organization, organization unit and AcceptedForProductId.
        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "ProductInfo"
            ' ProductInfo and SubscriptionIssueInfo point at interfaces outside AbstractInfo,
            ' reached through the API prefix.
            .Type = GetType(API.ProductInfo.IProduct)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays information about the linked product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
            .Relationship.Add(New RelationshipPair("AcceptedForProductId", "ProductId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' Joins the subscription issue on product id and both sequences only, with no organization
        ' pairs. The IssueSequence and SupplementSequence defaults of 0 take part in this match.
        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "SubscriptionIssueInfo"
            .Type = GetType(API.SubscriptionInfo.ISubscriptionIssue)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays information about the linked subscription issue."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.SubscriptionInfo.ISubscriptionIssues)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Worked example: a submission with AcceptedForProductId 500, IssueSequence 3 and
            ' SupplementSequence 0 looks up the issue with ProductId 500, IssueSeq 3 and
            ' SupplementSeq 0.
            .Relationship.Add(New RelationshipPair("AcceptedForProductId", "ProductId", True))
            .Relationship.Add(New RelationshipPair("IssueSequence", "IssueSeq", True))
            .Relationship.Add(New RelationshipPair("SupplementSequence", "SupplementSeq", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' The one-to-many child lists each join on AbstractSubmissionId alone, with MaxOccurs 0,
        ' and the pair is flagged ChildrenOnly. The one-to-one links above use 1 and no
        ' propagation flag.
        oListProp = New ListPropertyInfo
        With oListProp
            ' For these lists, Type and TargetCollectionInterface are the same list interface. The
            ' one-to-one links put the item interface in Type.
            .Name = "AbstractSubmissionActivities"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionActivities)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the submission activity records."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionActivities)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' For submission 42, each activity row whose AbstractSubmissionId is 42 belongs to
            ' this list. The same single-key join holds for each list that follows.
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionAuthors"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the authors on the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionFiles"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionFiles)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the files uploaded with the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionFiles)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionKeywords"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the keywords selected by the author as they relate to the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeywords)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionProductLinks"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the linked products."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLinks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionRequirements"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the requirements for the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirements)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            ' The reviewer counts above are separate columns on the submission. Nothing in this
            ' schema works them out from the rows in this list.
            .Name = "AbstractSubmissionReviewers"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the reviewers assigned to this submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionTextBlocks"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlocks)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the text blocks for this submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionTextBlocks)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AbstractSubmissionTopics"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionTopics)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the topics selected by the author as they relate to the submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionTopics)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            ' This list has no link to SubmissionDisclosureReceivedFlag. That flag is a separate
            ' column, set apart from these rows.
            .Name = "AbstractSubmissionDisclosures"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays the submission disclosure questions answered by the author."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosures)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' Points at the call submission type the submission was accepted as. It reuses the call's
        ' organization, unit and call code, and takes the type from AcceptedAsSubmissionTypeCode
        ' instead of SubmissionTypeCode.
        oListProp = New ListPropertyInfo
        With oListProp
            .Name = "AcceptedAbstractCallSubmissionTypeInfo"
            .Type = GetType(IAbstractCallSubmissionType)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = ""
            .Description = "This list property displays information about the accepted submission."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IAbstractCallSubmissionTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
            .Relationship.Add(New RelationshipPair("AbstractCallCode", "AbstractCallCode", True))
            ' Example: a submission with SubmissionTypeCode POSTER and
            ' AcceptedAsSubmissionTypeCode ORAL reaches the POSTER type through
            ' AbstractCallSubmissionTypeInfo and the ORAL type through this list.
            .Relationship.Add(New RelationshipPair("AcceptedAsSubmissionTypeCode", "SubmissionTypeCode", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        oListProp = New ListPropertyInfo
        With oListProp
            ' The last one-to-many list, built on the same single-key pattern as the lists above
            ' it.
            .Name = "AbstractSubmissionRevisionStatusList"
            .Type = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatuses)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ChildBusinessObject
            .Caption = "AbstractSubmissionRevisionStatusList"
            .Description = "AbstractSubmissionRevisionStatusList"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatuses)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.ChildrenOnly))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oListProp)

        ' No ColumnName is set, so this property is not bound to a column of the table. The
        ' description calls it transient. The two Boolean properties after it also set no
        ' ColumnName.
        oProp = New StringValuePropertyInfo
        With oProp
            .Name = "EventStatusCode"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Event Status Code"
            .Description = "This transient property displays the event status code."
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(oProp)

        Dim MyBoolProp As BooleanValuePropertyInfo

        MyBoolProp = New BooleanValuePropertyInfo
        With MyBoolProp
            ' No DefaultValue is given here. Each column-backed Boolean flag above has one, True
            ' or False.
            .Name = "IsSubmissionFileDeleteRequired"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Is Submission File Delete Required"
            .Description = "Is Submission File Delete Required"
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(MyBoolProp)

        MyBoolProp = New BooleanValuePropertyInfo
        With MyBoolProp
            ' Declared in the schema only. The collection itself never reads it when adding,
            ' removing or filling items.
            .Name = "CanEditSubmission"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Local
            .Caption = "Can Edit Submission"
            .Description = "This property determines if a Submission can be edited"
            .IsValueType = True

            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Viewable
        End With

        os.Add(MyBoolProp)

        ' The schema is registered only after every property has been added to it.
        MyBase.Schemas.Add(os)

    End Sub

    ''' <summary>
    ''' Item-level property descriptors for binding. It prefers a public static PropertyDescriptors
    ''' method on the concrete item type, including one inherited through FlattenHierarchy, and
    ''' otherwise falls back to TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Uses the same interface mapping as InitializeClass, but looks it up on every call
        ' because a Shared method cannot read instance fields such as _ItemType.
        Dim oType As Type = App.GetAPITypeForInterface(GetType(IAbstractSubmission))
        Dim MI As System.Reflection.MethodInfo
        ' GetMethod by name throws AmbiguousMatchException if more than one matching
        ' PropertyDescriptors method exists, so only one such static method may be visible.
        MI = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' Nothing means the item type exposes no public static PropertyDescriptors method.
        ' TypeDescriptor then builds the collection from the public properties of oType.
        If MI Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
            ' The method is static and is called with no arguments. Its result must be a
            ' PropertyDescriptorCollection, or the CType throws.
            Return CType(MI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class 'AbstractSubmissions
End Namespace
