' Provides a data-bindable, strongly typed list of author-submission view items backed by the
' database view ABS_AUTHOR_SUBMISSIONS_VW. InitializeClass records the list and item interfaces
' and resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then uses
' the list interface name to describe every view column: lengths, ranges, required flags, casing,
' padding and coded lookups. Fill narrows the inherited filter to one author-submission key and
' hands off to the base Fill. The Item, Add, AddNew, CreateNew and Remove members cast between the
' item interface and IBusinessObject around the matching base calls. The shared
' PropertyDescriptors function asks the resolved item type for its descriptors, or reflects over
' it when it has none.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports [Global]
Imports CALNENIX.API.Core
Imports CALNENIX.API.Validation
Imports CALNENIX.RuleBroker
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.DataValue

#End Region

Namespace AbstractInfo

#Region "AbstractAuthorSubmissionsViewList Class"

''' <summary>
''' Serializable works together with the SerializationInfo constructor below, and ListBindable plus
''' Bindable let the list and its items be data-bound.
''' </summary>
<Serializable(), _
 ComponentModel.Description("A collection of Abstract Author Submissions View objects"), _
 ComponentModel.ListBindable(True), _
 ComponentModel.Bindable(True)> _
Public Class AbstractAuthorSubmissionsViewList

    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor, so the class adds no
    ''' construction state of its own.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' The organization and organization-unit identifiers go to the base unchanged; this class
    ''' never reads them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Name and ParentObject go to the base. InitializeClass keeps a name that is already set and
    ''' only supplies the class name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' This is the signature the .NET formatter calls when it deserializes a type with custom
    ''' serialization. The payload goes straight to the base, so any state that must survive a round
    ''' trip has to live in the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region


#Region " Methods (3) "

    '---------------------------------------------------------------------------
    ' Initializes the list and item types
    ' <remarks></remarks>
    '---------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

        ' A name that is already set is kept. Only an empty name is replaced by the class name, so
        ' a caller-supplied name survives initialization.
        If Me.Name.Length = 0 Then

            Me.Name = "AbstractAuthorSubmissionsViewList"

        End If

        ' Tags the list with the AbstractInfo namespace value from the shared enumeration.
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AbstractInfo
        ' InitializeSchema reads _ListInterface.FullName as the schema name, so this assignment
        ' must run before the schema is built.
        _ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList)
        ' The concrete list type is looked up at run time from the interface instead of being
        ' hard-coded. The App mapping therefore decides which implementation is used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        ' These item fields and the list fields above are the only place this class binds to
        ' concrete types. Every other member here reaches items through
        ' IAbstractAuthorSubmissionsView.
        _ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    '---------------------------------------------------------------------------
    ' Get Item
    ' <param name="nIndex"></param>
    ' <remarks></remarks>
    ' <returns></returns>
    '---------------------------------------------------------------------------
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList.Item

        Get

            ' An out-of-range index returns Nothing instead of throwing. With three items, indexes
            ' 0 to 2 return items, while 3 or -1 return Nothing. Both comparisons use
            ' non-short-circuit And, which is harmless here because neither side can fail.
            If nIndex >= 0 And nIndex < Items.Count Then

                ' CType throws InvalidCastException if a stored item does not implement
                ' IAbstractAuthorSubmissionsView. An object added through an untyped base method
                ' could trigger that.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)

            Else

                Return Nothing

            End If

        End Get

    End Property

    '---------------------------------------------------------------------------
    ' Sets the filter and fills the list 
    ' <param name="AbstractSubmissionAuthorId"></param>
    ' <remarks></remarks>
    '---------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill( _
                ByVal AbstractSubmissionAuthorId As Long) Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList.Fill


        ' The filter is cleared first so that conditions left from an earlier Fill call cannot
        ' combine with the new key and narrow the result further.
        Filter.Reset()
        ' The key is sent as text, so 12345 becomes "12345". The filter name matches the schema
        ' property AbstractSubmissionAuthorId, which is the one property given KeyPosition 1.
        Filter.Add("AbstractSubmissionAuthorId", CStr(AbstractSubmissionAuthorId))
        ' The parameterless base Fill loads the list with the filter set just above. The result
        ' therefore holds only rows for that author-submission id.
        Fill()

    End Sub

    '---------------------------------------------------------------------------
    ' Adds an object to the ObjectList.
    ' <param name="Item"></param>
    ' <remarks></remarks>
    ' <returns></returns>
    '---------------------------------------------------------------------------

    Public Overloads Function Add( _
                ByVal Item As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView) As Integer Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList.Add

        ' The item is widened to IBusinessObject so the base Add overload is the one called.
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The returned index is Count - 1, which is only correct when the base appends to the end.
        ' If the list held 2 items before the call, the new item's index is 2.
        Return Count - 1

    End Function

#End Region

#Region " AddNew / CreateNew "

    ' These functions both add a new item to the list and return the
    ' new item. You should use whichever is most appropriate.

    Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList.AddNew

        ' This typed wrapper returns the base AddNew result cast to the item interface. AddNew
        ' both creates the item and puts it in the list.
        Return CType(MyBase.AddNew, CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)

    End Function

    ''' <summary>
    ''' Unlike AddNew, CreateNew never places the object in the list. A caller who wants the item in
    ''' the collection must pass it to Add afterwards.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView Implements CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsViewList.CreateNew

        Dim newObject As CALNENIX.API.Core.IBusinessObject

        newObject = MyBase.BaseCreateNew

        ' The object is flagged as new before it is returned, so anything that checks
        ' IsNewObjectFlag treats it as not yet stored.
        newObject.IsNewObjectFlag = True

        Return CType(newObject, CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)

    End Function

#End Region

#Region " Remove "

    '---------------------------------------------------------------------------
    ' Overload for strong typing
    ' <param name="Item"></param>
    ' <remarks></remarks>
    '---------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView)

        ' The item is widened to IBusinessObject so that the untyped base Remove does the removal.
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

    End Sub

#End Region

    '---------------------------------------------------------------------------
    ' Define the schema for the object.
    ' <remarks></remarks>
    '---------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        ' ItemCodeProperty is reused for each of the six coded columns at the end. Every other
        ' column gets its own local variable.
        Dim Schema As ISchema
        Dim ItemCodeProperty As CodePropertyInfo

        ' The schema name comes from _ListInterface, which is why InitializeClass must run first.
        ' If _ListInterface were still Nothing, FullName would throw.
        Schema = New CALNENIX.API.Core.Schema
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Abstract Author Submissions View"
        Schema.TableName = "ABS_AUTHOR_SUBMISSIONS_VW"
        ' The source is registered as a database view, not a table. The schema describes rows read
        ' from ABS_AUTHOR_SUBMISSIONS_VW.
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        Dim MasterCustomerIdProperty As New StringValuePropertyInfo
        With MasterCustomerIdProperty
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True

            ' The maximum length comes from the application runtime parameters, so the customer id
            ' width is set by configuration, not fixed in this file. CInt converts that parameter
            ' to the Integer that MaxLength takes.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)

            ' Master customer ids are uppercased entirely and padded on the left with the
            ' character "0". PaddingPrefix is set to the empty string.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperAll
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"

        End With
        Schema.Add(MasterCustomerIdProperty)


        ' SubCustomerId is required. It defaults to 0 and must stay between -999 and 999.
        Dim SubCustomerIdProperty As New IntegerValuePropertyInfo
        With SubCustomerIdProperty
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(SubCustomerIdProperty)

        ' FirstName is the only name column here that is not marked required. Its limit is 40
        ' characters, against 60 for LastName and 80 for LabelName.
        Dim FirstNameProperty As New StringValuePropertyInfo
        With FirstNameProperty
            .Name = "FirstName"
            .ColumnName = "FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "First Name"
            .Description = "First Name"
            .IsValueType = True
            .MaxLength = 40
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"

        End With
        Schema.Add(FirstNameProperty)

        Dim LastNameProperty As New StringValuePropertyInfo
        With LastNameProperty
            .Name = "LastName"
            .ColumnName = "LAST_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Last Name"
            .Description = "Last Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 60
            ' LastName uses UpperFirst capitalization, while customer and organization ids use
            ' UpperAll.
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperFirst
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "LAST_NAME"

        End With
        Schema.Add(LastNameProperty)

        Dim LabelNameProperty As New StringValuePropertyInfo
        With LabelNameProperty
            .Name = "LabelName"
            .ColumnName = "LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Label Name"
            .Description = "Label Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 80
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "FULL_NAME"

        End With
        Schema.Add(LabelNameProperty)

        Dim EmailAddressProperty As New StringValuePropertyInfo
        With EmailAddressProperty
            .Name = "EmailAddress"
            .ColumnName = "EMAIL_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Email Address"
            .Description = "Email Address"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = "^.+@[\w-]+(\.[\w-]+)+$"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "EMAIL_ADDRESS"

        End With
        Schema.Add(EmailAddressProperty)

        ' The local variable is named Phone, not PhoneProperty, but the schema property name set
        ' on it is still "Phone".
        Dim Phone As New StringValuePropertyInfo
        With Phone
            .Name = "Phone"
            .ColumnName = "PHONE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Phone"
            .Description = "Phone"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"

        End With
        Schema.Add(Phone)

        Dim FaxProperty As New StringValuePropertyInfo
        With FaxProperty
            .Name = "Fax"
            .ColumnName = "FAX"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Fax"
            .Description = "Fax"
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"

        End With
        Schema.Add(FaxProperty)

        ' PrimaryAuthorFlag is a Boolean that defaults to False and carries the YES_NO type
        ' reference.
        Dim PrimaryAuthorFlagProperty As New BooleanValuePropertyInfo
        With PrimaryAuthorFlagProperty
            .Name = "PrimaryAuthorFlag"
            .ColumnName = "PRIMARY_AUTHOR_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Primary Author"
            .Description = "Primary Author"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PrimaryAuthorFlagProperty)

        ' AbstractSubmissionId is a required Long. It is a separate value from
        ' AbstractSubmissionAuthorId, the key that Fill filters on.
        Dim AbstractSubmissionIdProperty As New LongValuePropertyInfo
        With AbstractSubmissionIdProperty
            .Name = "AbstractSubmissionId"
            .ColumnName = "ABS_SUBMISSION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Abstract Submission Id"
            .Description = "Abstract Submission Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionIdProperty)

        ' OrganizationId and OrganizationUnitId share the same rules: required, at most 8
        ' characters, fully uppercased, type reference ORG.
        Dim OrganizationIdProperty As New StringValuePropertyInfo
        With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperAll
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationIdProperty)

        Dim OrganizationUnitIdProperty As New StringValuePropertyInfo
        With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperAll
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationUnitIdProperty)

        ' AbstractCallCode and SubmissionTypeCode are both required codes of up to 24 characters
        ' with the PRODUCT_CODE type reference. The call code's caption is just "Abstract".
        Dim AbstractCallCodeProperty As New StringValuePropertyInfo
        With AbstractCallCodeProperty
            .Name = "AbstractCallCode"
            .ColumnName = "ABS_CALL_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Abstract"
            .Description = "Abstract"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(AbstractCallCodeProperty)

        Dim SubmissionTypeCodeProperty As New StringValuePropertyInfo
        With SubmissionTypeCodeProperty
            .Name = "SubmissionTypeCode"
            .ColumnName = "SUBMISSION_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Submission Type"
            .Description = "Submission Type"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(SubmissionTypeCodeProperty)

        ' Of the three date columns, only ExternalStatusDate is marked required. SubmissionDate
        ' and InternalStatusDate are left optional.
        Dim SubmissionDateProperty As New DateValuePropertyInfo
        With SubmissionDateProperty
            .Name = "SubmissionDate"
            .ColumnName = "SUBMISSION_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Submission Date"
            .Description = "Submission Date"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(SubmissionDateProperty)

        Dim ExternalStatusDateProperty As New DateValuePropertyInfo
        With ExternalStatusDateProperty
            .Name = "ExternalStatusDate"
            .ColumnName = "EXTERNAL_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "External Status Date"
            .Description = "External Status Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(ExternalStatusDateProperty)

        Dim InternalStatusDateProperty As New DateValuePropertyInfo
        With InternalStatusDateProperty
            .Name = "InternalStatusDate"
            .ColumnName = "INTERNAL_STATUS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Internal Status Date"
            .Description = "Internal Status Date"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(InternalStatusDateProperty)

        Dim AlternateSubmissionNumberProperty As New StringValuePropertyInfo
        With AlternateSubmissionNumberProperty
            .Name = "AlternateSubmissionNumber"
            .ColumnName = "ALTERNATE_SUBMISSION_NUMBER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Alternate Submission Number"
            .Description = "Alternate Submission Number"
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(AlternateSubmissionNumberProperty)

        ' LengthInMinutes is required. It defaults to 0 and may range from -99999 to 99999.
        Dim LengthInMinutesProperty As New IntegerValuePropertyInfo
        With LengthInMinutesProperty
            .Name = "LengthInMinutes"
            .ColumnName = "LENGTH_IN_MINUTES"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Length In Minutes"
            .Description = "Length In Minutes"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -99999
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COUNT_SMALL"
        End With
        Schema.Add(LengthInMinutesProperty)

        ' Title allows up to 500 characters, the longest limit in this schema.
        Dim TitleProperty As New StringValuePropertyInfo
        With TitleProperty
            .Name = "Title"
            .ColumnName = "TITLE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Title"
            .Description = "Title"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 500
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        Schema.Add(TitleProperty)

        ' The average score is a Decimal limited to -999.999 through 999.999, with the PERCENTAGE
        ' type reference.
        Dim SubmissionAverageScoreProperty As New DecimalValuePropertyInfo
        With SubmissionAverageScoreProperty
            .Name = "SubmissionAverageScore"
            .ColumnName = "SUBMISSION_AVERAGE_SCORE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Submission Average Score"
            .Description = "Submission Average Score"
            .IsValueType = True
            .MinValue = -999.999D
            .MaxValue = 999.999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "PERCENTAGE"
        End With
        Schema.Add(SubmissionAverageScoreProperty)

        ' This is the only property given a KeyPosition, which makes it the key column of the
        ' item. Its name matches the filter name used in Fill.
        Dim AbstractSubmissionAuthorIdProperty As New LongValuePropertyInfo
        With AbstractSubmissionAuthorIdProperty
            .Name = "AbstractSubmissionAuthorId"
            .ColumnName = "ABS_SUBMISSION_AUTHOR_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Abstract Submission Author Id"
            .Description = "This is the key Abstarct Author Submission Id"
            .IsValueType = True
            .KeyPosition = 1
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AbstractSubmissionAuthorIdProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' Each coded column is an AppCodeProperty of type AppCode. Its two parameters, Type and
        ' Subsystem "ABS", select which set of codes the column draws from. Here Type is
        ' CALL_TYPE.
        With ItemCodeProperty
            .Name = "CallTypeCode"
            .ColumnName = "CALL_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Call Type"
            .Description = "Call Type"
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "CALL_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' AuthorRoleCode is required and draws from the AUTHOR_ROLE codes of the ABS subsystem.
        With ItemCodeProperty
            .Name = "AuthorRoleCode"
            .ColumnName = "AUTHOR_ROLE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Author Role"
            .Description = "Author Role"
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "AUTHOR_ROLE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' ExternalStatusCode is required, which matches its required companion ExternalStatusDate.
        With ItemCodeProperty
            .Name = "ExternalStatusCode"
            .ColumnName = "EXTERNAL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "External Status"
            .Description = "External Status"
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "EXTERNAL_STATUS", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' InternalStatusCode is optional, as is its date, InternalStatusDate.
        With ItemCodeProperty
            .Name = "InternalStatusCode"
            .ColumnName = "INTERNAL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Internal Status"
            .Description = "Internal Status"
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "INTERNAL_STATUS", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' PrimaryTopicCode is required and draws from the PRIMARY_TOPIC codes.
        With ItemCodeProperty
            .Name = "PrimaryTopicCode"
            .ColumnName = "PRIMARY_TOPIC_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Primary Topic"
            .Description = "Primary Topic"
            .IsRequired = True
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "PRIMARY_TOPIC", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)

        '* Add a code property
        ItemCodeProperty = New CodePropertyInfo

        ' CategoryCode is the last coded column, and it is optional.
        With ItemCodeProperty
            .Name = "CategoryCode"
            .ColumnName = "CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.AppCodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Category"
            .Description = "Category"
            .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Type", "CATEGORY", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ABS", False))
        End With

        Schema.Add(ItemCodeProperty)


        ' The schema is registered only after every property has been added, so the inherited
        ' Schemas collection receives it complete.
        Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Return the property descriptors for this class
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' The concrete item type is resolved from the item interface, so this shared function
        ' works without an instance of the list.
        Dim ObjectType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractAuthorSubmissionsView))
        ' FlattenHierarchy together with Static lets GetMethod find a public shared
        ' PropertyDescriptors declared on the item type or inherited from one of its base classes.
        Dim mi As Reflection.MethodInfo = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

        ' When the item type offers no such method, the TypeDescriptor properties of the item type
        ' are returned instead.
        If mi Is Nothing Then
            'DO NOT CALL BASE CLASS - ARRAYS WILL ALWAYS BE EMPTY

            Return ComponentModel.TypeDescriptor.GetProperties(ObjectType)

        Else

            ' The method is shared and takes no parameters, so both the target and the argument
            ' list are Nothing. CType throws if the method returns something other than a
            ' PropertyDescriptorCollection.
            Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)

        End If

    End Function


End Class

#End Region

End Namespace
