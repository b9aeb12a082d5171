' Defines a typed, bindable list of items exposed through the IAbstractReviewerSubmissionsView
' interface, read from the database view ABS_REVIEWER_SUBMISSIONS_VW. InitializeClass records the
' list and item interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema describes every view column as a property with its type, caption, required flag
' and limits, and registers that schema with the base collection. Fill narrows the base filter to
' one reviewer-assignment key and delegates loading to the base Fill. The indexer and the Add,
' AddNew, CreateNew and Remove members wrap base collection calls and cast results to the item
' interface. The shared PropertyDescriptors function exposes the item type's properties for data
' binding.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Data
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports Microsoft.VisualBasic
Namespace AbstractInfo
''' <summary>
''' A collection of Abstract Reviewer Submissions View objects
''' </summary>
<Serializable(), Bindable(True), ListBindable(True), _
  Description("A collection of Abstract Reviewer Submissions View objects")> _
  Public Class AbstractReviewerSubmissionsViewList
    Inherits BusinessObjectCollection
    Implements API.AbstractInfo.IAbstractReviewerSubmissionsViewList

#Region "Public Sub New"
    ''' <summary>
    ''' Each constructor only forwards its arguments to the matching base constructor; this class
    ''' declares no fields of its own, so anything set up beyond that comes from the base class and
    ''' the overrides below.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers to the base collection, which
    ''' keeps whatever scoping it applies to them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named child of a parent business object. A non-empty Name given here
    ''' is kept by InitializeClass instead of being replaced by the default name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo/StreamingContext signature,
    ''' used when a serialized instance of this Serializable class is rebuilt.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Public Sub InitializeClass()"

    ''' <summary>
    ''' Sets the list's identity. The default name is applied only when the current name is empty,
    ''' and the concrete list and item types come from App rather than being fixed here, so App
    ''' decides which classes back the two interfaces.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then
        Me.Name = "AbstractReviewerSubmissionsViewList"
      End If
      ' Tags the list with the AbstractInfo namespace value from the enumeration.
      CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
      _ListInterface = GetType(API.AbstractInfo.IAbstractReviewerSubmissionsViewList)
      ' Resolves the concrete list type registered in App for the list interface. _ListInterface
      ' must be set first because it is the lookup key.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.AbstractInfo.IAbstractReviewerSubmissionsView)
      ' Resolves the concrete item type the same way, keyed by the item interface set on the line
      ' above.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Indexer"
    ''' <summary>
    ''' Typed read-only indexer. An index outside 0 to Count - 1 returns Nothing instead of
    ''' throwing. With three items, indexes 0, 1 and 2 return items, while -1 or 3 return Nothing.
    ''' Both bounds checks are evaluated because the condition uses And.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractReviewerSubmissionsView
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          ' Casts the base item to the item interface. An item that does not implement it raises
          ' an InvalidCastException here.
          Return CType(MyBase.Item(nIndex), API.AbstractInfo.IAbstractReviewerSubmissionsView)
        Else
          Return Nothing
        End If
      End Get
    End Property
#End Region

#Region "List Load"

    ''' <summary>
    ''' Loads the rows for one reviewer-assignment key. The filter field name equals the schema
    ''' property AbstractSubmissionReviewerId, which is the only property with a key position. The
    ''' value is passed as text, so Fill(42) adds the criterion AbstractSubmissionReviewerId = "42"
    ''' before the base Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AbstractSubmissionReviewerId As Long)
      ' The reset comes before the new criterion is added, so criteria left from an earlier Fill
      ' or filter setup are not combined with this key.
      Me.Filter.Reset()
      Me.Filter.Add("AbstractSubmissionReviewerId", CStr(AbstractSubmissionReviewerId))
      ' Parameterless Fill is the base load, and it runs with the filter just built.
      Me.Fill()
    End Sub

#End Region

#Region "List Methods"

    ''' <summary>
    ''' Adds through the base collection and returns Count - 1, which is the last position after the
    ''' add. For example, adding to a list of two items returns 2. This equals the new item's index
    ''' when the base Add appends at the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As API.AbstractInfo.IAbstractReviewerSubmissionsView) As Integer
      MyBase.Add(Item)
      Return MyBase.Count - 1
    End Function
    ''' <summary>
    ''' Delegates item creation and insertion to the base AddNew and returns the result cast to the
    ''' item interface.
    ''' </summary>
    Public Overloads Function AddNew() As API.AbstractInfo.IAbstractReviewerSubmissionsView
      Return CType(MyBase.AddNew(), API.AbstractInfo.IAbstractReviewerSubmissionsView)
    End Function
    ''' <summary>
    ''' Obtains an object from BaseCreateNew and marks it as new through IsNewObjectFlag. Unlike
    ''' Add, this method does not insert the object into the list itself.
    ''' </summary>
    Public Overloads Function CreateNew() As API.AbstractInfo.IAbstractReviewerSubmissionsView
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      ' Sets the new-object flag before returning, so callers always receive an object already
      ' marked as new.
      Item.IsNewObjectFlag = True
      Return CType(Item, API.AbstractInfo.IAbstractReviewerSubmissionsView)
    End Function
    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.AbstractInfo.IAbstractReviewerSubmissionsView)
      MyBase.Remove(Item)
    End Sub
#End Region

#Region "Schema Definition"

    ''' <summary>
    ''' Builds the one schema for this list and registers it at the end. Each property descriptor
    ''' maps a property name to a column of the view and carries its CLR type, caption, required
    ''' flag and value limits. The order of the Schema.Add calls is the order in which the
    ''' properties are registered.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' Creates the schema object and handles it through the ISchema interface for the rest of the
      ' setup.
      Dim Schema As ISchema = CType(New Schema, ISchema)

      With Schema
        ' The schema name is the list interface's full name, so InitializeClass must have set
        ' _ListInterface before this runs. Otherwise FullName would be read from Nothing.
        .Name = _ListInterface.FullName
        .ItemCaption = "Abstract Reviewer Submissions View"
        .TableName = "ABS_REVIEWER_SUBMISSIONS_VW"
        ' Marks the backing database object as a view rather than a table.
        .DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' Customer id text. Its maximum length comes from the runtime parameter CustomerIDLength
        ' rather than a constant. It is uppercased and configured for left padding with the
        ' character '0' and an empty prefix.
        Dim P_MasterCustomerId As New StringValuePropertyInfo
        With P_MasterCustomerId
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Master Customer Id"
          .Description = "Master Customer Id"
          .IsValueType = True
          .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(P_MasterCustomerId)

        ' Integer sub-id, limited to -999 through 999, with a default value of 0.
        Dim P_SubCustomerId As New IntegerValuePropertyInfo
        With P_SubCustomerId
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Sub Customer Id"
          .Description = "Sub Customer Id"
          .IsValueType = True
          .DefaultValue = 0
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(P_SubCustomerId)

        ' Date properties are required here and for the assignment status date, review due date
        ' and external status date. The review received, submission and internal status dates are
        ' optional.
        Dim P_AssignmentDate As New DateValuePropertyInfo
        With P_AssignmentDate
          .Name = "AssignmentDate"
          .ColumnName = "ASSIGNMENT_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Assignment Date"
          .Description = "Assignment Date"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_AssignmentDate)

        Dim P_AssignmentStatusDate As New DateValuePropertyInfo
        With P_AssignmentStatusDate
          .Name = "AssignmentStatusDate"
          .ColumnName = "ASSIGNMENT_STATUS_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Assignment Status Date"
          .Description = "Assignment Status Date"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_AssignmentStatusDate)

        Dim P_ReviewDueDate As New DateValuePropertyInfo
        With P_ReviewDueDate
          .Name = "ReviewDueDate"
          .ColumnName = "REVIEW_DUE_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Review Due Date"
          .Description = "Review Due Date"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_ReviewDueDate)

        Dim P_ReviewReceivedDate As New DateValuePropertyInfo
        With P_ReviewReceivedDate
          .Name = "ReviewReceivedDate"
          .ColumnName = "REVIEW_RECEIVED_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Review Received Date"
          .Description = "Review Received Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_ReviewReceivedDate)

        ' Decimal score with bounds of plus or minus 999.999 and no required flag. The submission
        ' average score below uses the same bounds and TypeRef.
        Dim P_ReviewerAverageScore As New DecimalValuePropertyInfo
        With P_ReviewerAverageScore
          .Name = "ReviewerAverageScore"
          .ColumnName = "REVIEWER_AVERAGE_SCORE"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Reviewer Average Score"
          .Description = "Reviewer Average Score"
          .IsValueType = True
          .MinValue = -999.999D
          .MaxValue = 999.999D
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PERCENTAGE"
        End With
        Schema.Add(P_ReviewerAverageScore)

        ' Long id of the submission, marked as required.
        Dim P_AbstractSubmissionId As New LongValuePropertyInfo
        With P_AbstractSubmissionId
          .Name = "AbstractSubmissionId"
          .ColumnName = "ABS_SUBMISSION_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract Submission Id"
          .Description = "Abstract Submission Id"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(P_AbstractSubmissionId)

        ' Organization id: required, at most 8 characters, uppercased. The organization unit id
        ' that follows uses the same rules and TypeRef.
        Dim P_OrganizationId As New StringValuePropertyInfo
        With P_OrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Organization Id"
          .Description = "Organization Id"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        Schema.Add(P_OrganizationId)

        Dim P_OrganizationUnitId As New StringValuePropertyInfo
        With P_OrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Organization Unit Id"
          .Description = "Organization Unit Id"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "ORG"
        End With
        Schema.Add(P_OrganizationUnitId)

        ' Call code, required, at most 24 characters. Its caption and description are the single
        ' word "Abstract".
        Dim P_AbstractCallCode As New StringValuePropertyInfo
        With P_AbstractCallCode
          .Name = "AbstractCallCode"
          .ColumnName = "ABS_CALL_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract"
          .Description = "Abstract"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 24
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(P_AbstractCallCode)

        ' Submission type code, required, at most 24 characters, sharing the PRODUCT_CODE TypeRef
        ' with the call code.
        Dim P_SubmissionTypeCode As New StringValuePropertyInfo
        With P_SubmissionTypeCode
          .Name = "SubmissionTypeCode"
          .ColumnName = "SUBMISSION_TYPE_CODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Submission Type"
          .Description = "Submission Type"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 24
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(P_SubmissionTypeCode)

        Dim P_SubmissionDate As New DateValuePropertyInfo
        With P_SubmissionDate
          .Name = "SubmissionDate"
          .ColumnName = "SUBMISSION_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Submission Date"
          .Description = "Submission Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_SubmissionDate)

        Dim P_ExternalStatusDate As New DateValuePropertyInfo
        With P_ExternalStatusDate
          .Name = "ExternalStatusDate"
          .ColumnName = "EXTERNAL_STATUS_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "External Status Date"
          .Description = "External Status Date"
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_ExternalStatusDate)

        Dim P_InternalStatusDate As New DateValuePropertyInfo
        With P_InternalStatusDate
          .Name = "InternalStatusDate"
          .ColumnName = "INTERNAL_STATUS_DATE"
          .Type = GetType(Date)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Internal Status Date"
          .Description = "Internal Status Date"
          .IsValueType = True
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "datetime"
        End With
        Schema.Add(P_InternalStatusDate)

        ' Optional text of at most 12 characters.
        Dim P_AlternateSubmissionNumber As New StringValuePropertyInfo
        With P_AlternateSubmissionNumber
          .Name = "AlternateSubmissionNumber"
          .ColumnName = "ALTERNATE_SUBMISSION_NUMBER"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Alternate Submission Number"
          .Description = "Alternate Submission Number"
          .IsValueType = True
          .MaxLength = 12
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "varchar"
        End With
        Schema.Add(P_AlternateSubmissionNumber)

        ' Required integer with a default of 0 and a range of -99999 through 99999.
        Dim P_LengthInMinutes As New IntegerValuePropertyInfo
        With P_LengthInMinutes
          .Name = "LengthInMinutes"
          .ColumnName = "LENGTH_IN_MINUTES"
          .Type = GetType(Integer)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Length In Minutes"
          .Description = "Length In Minutes"
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -99999
          .MaxValue = 99999
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "COUNT_SMALL"
        End With
        Schema.Add(P_LengthInMinutes)

        ' Required title of up to 500 characters, the longest string limit in this schema.
        Dim P_Title As New StringValuePropertyInfo
        With P_Title
          .Name = "Title"
          .ColumnName = "TITLE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Title"
          .Description = "Title"
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 500
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        Schema.Add(P_Title)

        ' Optional decimal with the same plus or minus 999.999 bounds as the reviewer average
        ' score.
        Dim P_SubmissionAverageScore As New DecimalValuePropertyInfo
        With P_SubmissionAverageScore
          .Name = "SubmissionAverageScore"
          .ColumnName = "SUBMISSION_AVERAGE_SCORE"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Submission Average Score"
          .Description = "Submission Average Score"
          .IsValueType = True
          .MinValue = -999.999D
          .MaxValue = 999.999D
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "PERCENTAGE"
        End With
        Schema.Add(P_SubmissionAverageScore)

        ' The key property. KeyPosition 1 is set on no other property in this schema, and this
        ' column is the one Fill filters on.
        Dim P_AbstractSubmissionReviewerId As New LongValuePropertyInfo
        With P_AbstractSubmissionReviewerId
          .Name = "AbstractSubmissionReviewerId"
          .ColumnName = "ABS_SUBMISSION_REVIEWER_ID"
          .Type = GetType(Long)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Abstract Submission Reviewer Id"
          .Description = "This is the key Abstract Submission Reviewer Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 1
          .AccessModifier = AccessModifiers.Private
          .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(P_AbstractSubmissionReviewerId)

        ' Code properties are typed as AppCode, and each carries a "Type" CodeParameter naming its
        ' code type, here CALL_TYPE. Assignment status, reviewer role, external status and primary
        ' topic are required. Call type, assignment status reason, internal status and category
        ' are not.
        Dim P_CallTypeCode As New CodePropertyInfo
        With P_CallTypeCode
          .Name = "CallTypeCode"
          .ColumnName = "CALL_TYPE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Call Type"
          .Description = "Call Type"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "CALL_TYPE", False))
        End With
        Schema.Add(P_CallTypeCode)

        ' Required code, with its CodeParameter type set to ASSIGNMENT_STATUS.
        Dim P_AssignmentStatusCode As New CodePropertyInfo
        With P_AssignmentStatusCode
          .Name = "AssignmentStatusCode"
          .ColumnName = "ASSIGNMENT_STATUS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Assignment Status"
          .Description = "Assignment Status"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "ASSIGNMENT_STATUS", False))
        End With
        Schema.Add(P_AssignmentStatusCode)

        ' Optional code whose CodeParameter type is ASSIGNMENT_STATUS_REASON.
        Dim P_AssignmentStatusReasonCode As New CodePropertyInfo
        With P_AssignmentStatusReasonCode
          .Name = "AssignmentStatusReasonCode"
          .ColumnName = "ASSIGNMENT_STATUS_REASON_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Assignment Status Reason"
          .Description = "Assignment Status Reason"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "ASSIGNMENT_STATUS_REASON", False))
        End With
        Schema.Add(P_AssignmentStatusReasonCode)

        ' Required code whose CodeParameter type is REVIEWER_ROLE.
        Dim P_ReviewerRoleCode As New CodePropertyInfo
        With P_ReviewerRoleCode
          .Name = "ReviewerRoleCode"
          .ColumnName = "REVIEWER_ROLE_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Reviewer Role"
          .Description = "Reviewer Role"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "REVIEWER_ROLE", False))
        End With
        Schema.Add(P_ReviewerRoleCode)

        ' Required code whose CodeParameter type is EXTERNAL_STATUS.
        Dim P_ExternalStatusCode As New CodePropertyInfo
        With P_ExternalStatusCode
          .Name = "ExternalStatusCode"
          .ColumnName = "EXTERNAL_STATUS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "External Status"
          .Description = "External Status"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS", False))
        End With
        Schema.Add(P_ExternalStatusCode)

        ' Optional code whose CodeParameter type is INTERNAL_STATUS.
        Dim P_InternalStatusCode As New CodePropertyInfo
        With P_InternalStatusCode
          .Name = "InternalStatusCode"
          .ColumnName = "INTERNAL_STATUS_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Internal Status"
          .Description = "Internal Status"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS", False))
        End With
        Schema.Add(P_InternalStatusCode)

        ' Required code whose CodeParameter type is PRIMARY_TOPIC.
        Dim P_PrimaryTopicCode As New CodePropertyInfo
        With P_PrimaryTopicCode
          .Name = "PrimaryTopicCode"
          .ColumnName = "PRIMARY_TOPIC_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Primary Topic"
          .Description = "Primary Topic"
          .IsRequired = True
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "PRIMARY_TOPIC", False))
        End With
        Schema.Add(P_PrimaryTopicCode)

        ' Optional code whose CodeParameter type is CATEGORY, and the last property registered.
        Dim P_CategoryCode As New CodePropertyInfo
        With P_CategoryCode
          .Name = "CategoryCode"
          .ColumnName = "CATEGORY_CODE"
          .IsValueType = True
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Category"
          .Description = "Category"
          .AccessModifier = AccessModifiers.Private
          .Parameters.Add(New CodeParameter("Type", "CATEGORY", False))
        End With
        Schema.Add(P_CategoryCode)

      End With

      ' Registers the schema only after all of its properties have been added, so the collection
      ' never receives a partly built schema.
      Schemas.Add(Schema)

    End Sub

#End Region


#Region "Property Descriptor Collection"

    ''' <summary>
    ''' Shared helper that returns the item type's property descriptors for binding without needing
    ''' a list instance. It resolves the concrete item type through App. If that type has a public
    ''' static PropertyDescriptors method, its result is used. Otherwise, it falls back to the
    ''' standard TypeDescriptor descriptors for the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim BOType As Type = App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractReviewerSubmissionsView))
      ' FlattenHierarchy is needed so that a shared PropertyDescriptors declared on a base class
      ' of the item type is also found; a static lookup without it sees only methods declared on
      ' the type itself.
      Dim propertyInfo As MethodInfo = BOType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.FlattenHierarchy Or BindingFlags.Static)
      If propertyInfo Is Nothing Then
        ' When the item type has no such method, TypeDescriptor.GetProperties supplies the
        ' descriptors of the type's properties.
        Return TypeDescriptor.GetProperties(BOType)
      Else
        ' Invokes with a Nothing target because the method is static, and with no arguments. The
        ' found method must take no parameters and return a PropertyDescriptorCollection, or the
        ' invocation or the cast fails.
        Return CType(propertyInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
