' Defines a typed, data-bindable collection of abstract submission author business objects on top
' of the shared BusinessObjectCollection base. InitializeClass names the collection and resolves
' the concrete list and item types from their interfaces at run time. InitializeSchema, which
' reads the list interface set there, then describes how each author maps to the
' ABS_SUBMISSION_AUTHOR table: columns, limits and formatting, code lookups, parent and child
' relationships and two unique constraints. The remaining members are thin typed wrappers that
' cast to or from IBusinessObject and delegate fetching, adding, creating and removing to the
' base. A shared method exposes the item type's property descriptors for binding.
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace AbstractInfo
  ''' <summary>
  ''' A collection of Abstract Submission Author objects
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("A collection of Abstract Submission Author objects"), ListBindable(True), Bindable(True)>
  Public Class AbstractSubmissionAuthors
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements API.AbstractInfo.IAbstractSubmissionAuthors

#Region " Collection Class Constructors "

    ''' <summary>
      ''' Initializes a new instance of the <see cref="AbstractSubmissionAuthors" /> class.
      ''' </summary>
      Public Sub New()
        ' Forwards to the parameterless base constructor and sets nothing specific to authors; the
        ' default name, namespace and list and item types are all assigned in InitializeClass.
        MyBase.New()
      End Sub

      ''' <summary>
      ''' Initializes a new instance of the <see cref="AbstractSubmissionAuthors" /> class.
      ''' </summary>
      ''' <param name="OrgId">The org id.</param>
      ''' <param name="OrgUnitId">The org unit id.</param>
      Public Sub New(OrgId As String, OrgUnitId As String)
        ' Hands both identifiers unchanged to the base constructor; this class keeps no copy of
        ' them and does no checking of its own, so empty or Nothing values reach the base exactly
        ' as given.
        MyBase.new(OrgId, OrgUnitId)
      End Sub

      ''' <summary>
      ''' Initializes a new instance of the <see cref="AbstractSubmissionAuthors" /> class.
      ''' </summary>
      ''' <param name="Name">The Name.</param>
      ''' <param name="ParentObject">The parent object.</param>
      Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Lets a parent business object create this collection under a chosen name;
        ' InitializeClass replaces the name with "AbstractSubmissionAuthors" only when it is
        ' empty, so a non-empty name passed here is kept.
        MyBase.New(Name, ParentObject)
      End Sub

      ''' <summary>
      ''' Initializes a new instance of the <see cref="AbstractSubmissionAuthors" /> class.
      ''' </summary>
      ''' <param name="info">The <see cref="SerializationInfo" /> object for the current deserialization stream.</param>
      ''' <param name="context">The <see cref="StreamingContext" /> object that represents the source and destination of the current object's serialization stream.</param>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This signature is the one the .NET serialization runtime calls when deserializing a type
        ' that implements ISerializable. It only forwards to the base, so any restored state,
        ' including the list and item types, depends entirely on what the base writes and reads.
        MyBase.New(info, context)
      End Sub
#End Region 'Collection Class Constructors

#Region " Collection Initialization "
      ''' <summary>
      ''' Initializes the class.
      ''' </summary>
      ''' <remarks>Initializes the class with settings from the component designer and other class-specific variables.</remarks>
      Protected Overrides Sub InitializeClass()

        ' Falls back to the class name only when Name has length zero; a non-empty name, such as
        ' one supplied together with a parent object, is preserved.
        If Me.Name.Length = 0 Then
          Me.Name = "AbstractSubmissionAuthors"
        End If

        'Set the CALNENIX Namespace
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo

        'Set the Interface and Class Name for the collection (IMyObjects, MyObjects)
        Me._ListInterface = GetType (API.AbstractInfo.IAbstractSubmissionAuthors)
        ' The concrete collection class is not named here but looked up from its interface, so the
        ' list type follows whatever App maps IAbstractSubmissionAuthors to.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

        'Set the Interface and Class Name for a member of the collection (IMyObject, MyObject)
        Me._ItemInterface = GetType (API.AbstractInfo.IAbstractSubmissionAuthor)
        ' The item type is resolved the same way; Item and AddNew cast what the base returns to
        ' IAbstractSubmissionAuthor, which fails with InvalidCastException for any object that
        ' does not implement it.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

      End Sub
#End Region 'Collection Initialization

#Region " Collection Members "
      ''' <summary>
      ''' Gets a AbstractSubmissionAuthor object from the collection, identified by ordinal position in the collection.
      ''' </summary>
      ''' <param name="nIndex">The ordinal index of the item to be returned in this collection.</param>
      ''' <returns>The item in the collection at the specified index.</returns>
      Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AbstractInfo.IAbstractSubmissionAuthor Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthors.Item
        Get
          ' Out-of-range indexes return Nothing instead of raising an exception, so callers must
          ' test the result. With three items, indexes 0, 1 and 2 return items, while -1 or 3
          ' return Nothing; the bound is checked against Items.Count.
          If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
            ' Reads through the base indexer and narrows the result to the author interface; CType
            ' throws InvalidCastException if the stored object does not implement it.
            Item = CType(MyBase.Item(nIndex), API.AbstractInfo.IAbstractSubmissionAuthor)
          Else
            Item = Nothing
          End If
        End Get
      End Property

#End Region 'Collection Members

#Region " Methods "
  ''' <summary>
  ''' Fill the collection with Abstract Submission Author objects.
  ''' </summary>
  Overridable Overloads Sub Fill(ByVal AbstractSubmissionAuthorId As Long)
    ' Filter is reset before the single criterion is added, so conditions left on the collection
    ' from earlier use do not combine with the author id and the following Fill is driven by this
    ' one key.
    Me.Filter.Reset()
    Me.Filter.Add("AbstractSubmissionAuthorId", AbstractSubmissionAuthorId)
    ' The filter is not cleared after this call, so the author id criterion stays on Me.Filter for
    ' any later code on the same collection that reads it, until the next reset.
    Me.Fill()
  End Sub
		''' <summary>
		''' Add a Abstract Submission Author object to this collection.
		''' </summary>
		''' <param name="Item">The instance of a Abstract Submission Author object to add to this collection.</param>
		''' <returns>The zero-based integer index that identifies the object within the collection.</returns>
		Public Function Add(ByVal Item As API.AbstractInfo.IAbstractSubmissionAuthor) As Integer Implements API.AbstractInfo.IAbstractSubmissionAuthors.Add
			' Delegates to the base Add after widening to IBusinessObject; the index is not
			' returned by the base but computed locally as Count - 1, which is the new item's
			' position when the base appends at the end. Example: a collection of two items
			' reaches Count 3, so 2 is returned.
			MyBase.Add(CType(Item, Core.IBusinessObject))
			Return Count - 1
		End Function

  ''' <summary>
  ''' Adds a new Abstract Submission Author object to the collection.
  ''' </summary>
  ''' <returns>An instance of a <see cref="AbstractInfo.AbstractSubmissionAuthor" />.</returns>
   Public Shadows Function AddNew() As API.AbstractInfo.IAbstractSubmissionAuthor Implements API.AbstractInfo.IAbstractSubmissionAuthors.AddNew
     ' Shadows the base AddNew only to give callers the typed interface; creation and insertion
     ' are left to MyBase.AddNew, and the cast throws if the base returns an object that is not an
     ' IAbstractSubmissionAuthor.
     Return CType(MyBase.AddNew(), API.AbstractInfo.IAbstractSubmissionAuthor)
   End Function
  ''' <summary>
  ''' Creates a new Abstract Submission Author object
  ''' </summary>
  ''' <returns>An instance of a <see cref="AbstractInfo.AbstractSubmissionAuthor" />.</returns>
   Public Function CreateNew() As API.AbstractInfo.IAbstractSubmissionAuthor Implements API.AbstractInfo.IAbstractSubmissionAuthors.CreateNew
     ' Obtains a fresh business object from BaseCreateNew. Unlike AddNew, this method makes no Add
     ' call of its own, so the caller decides whether the object joins this collection, for
     ' example by passing it to Add afterwards.
     Dim AbstractSubmissionAuthorBusinessObject As Core.IBusinessObject = MyBase.BaseCreateNew
     ' The flag is set here after creation rather than left to BaseCreateNew, so every object
     ' handed out by CreateNew carries IsNewObjectFlag = True whatever BaseCreateNew itself set.
     AbstractSubmissionAuthorBusinessObject.IsNewObjectFlag = True
     Return AbstractSubmissionAuthorBusinessObject
   End Function
		''' <summary>
		''' Removes a specific Abstract Submission Author object from the collection.
		''' </summary>
		''' <param name="Item">An instance of a Abstract Submission Author .</param>
		Overloads Sub Remove(ByVal Item As API.AbstractInfo.IAbstractSubmissionAuthor) Implements API.AbstractInfo.IAbstractSubmissionAuthors.Remove
			' Widens the author to IBusinessObject and lets the base remove it; how a match is
			' found, and what happens for an item that is not in the collection, are decided by
			' the base.
			MyBase.Remove(CType(Item, Core.IBusinessObject))
		End Sub
#End Region 'Methods

#Region " Schema Definition "

''' <summary>
''' Describes one author row: each value or code PropertyInfo ties a property name to a column of
''' ABS_SUBMISSION_AUTHOR with its type, limits and formatting, and each ListPropertyInfo ties the
''' author to a related collection by matching property pairs. The property names set here are
''' reused verbatim by the relationship pairs and unique constraints further down, so renaming one
''' requires updating those references too.
''' </summary>
Protected Overrides Sub InitializeSchema()
    Dim schAbstractSubmissionAuthor AS Core.ISchema = New Core.Schema

    ' The schema is named after the list interface's full name, which exists only once
    ' InitializeClass has set _ListInterface; if that has not run, _ListInterface is Nothing and
    ' reading FullName throws NullReferenceException.
    schAbstractSubmissionAuthor.Name = Me._ListInterface.FullName
    schAbstractSubmissionAuthor.ItemCaption = "Abstract Submission Author"
    schAbstractSubmissionAuthor.TableName = "ABS_SUBMISSION_AUTHOR"
    schAbstractSubmissionAuthor.DatabaseObjectType = DatabaseObjectTypeEnum.Table
  
    ' The primary key, and the only property given a KeyPosition here. It is required,
    ' auto-numbered with the number generated up front, and flagged read-only on update; its range
    ' 0 to 999999999999 allows ids of up to twelve digits. Child lists below also propagate it as
    ' a key.
    Dim objAbstractSubmissionAuthorIdPropertyInfo As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
    With objAbstractSubmissionAuthorIdPropertyInfo
      .Name = "AbstractSubmissionAuthorId"
      .ColumnName = "ABS_SUBMISSION_AUTHOR_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Abstract Submission Author Id"
      .Description = "This value property displays the system generated, unique Abstract Submission Author ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "NUMERIC_ID"
    End With
    schAbstractSubmissionAuthor.Add(objAbstractSubmissionAuthorIdPropertyInfo)

    ' Links the author to its submission. Besides the AbstractSubmissionInfo parent lookup, it is
    ' the first member of both unique constraints and a propagated key of the
    ' ProductRelatedCustomers and AuthorCustomerActivities child lists, so its name must stay
    ' AbstractSubmissionId. It is required and flagged read-only on both insert and update.
    Dim objAbstractSubmissionIdPropertyInfo As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
    With objAbstractSubmissionIdPropertyInfo
      .Name = "AbstractSubmissionId"
      .ColumnName = "ABS_SUBMISSION_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Abstract Submission Id"
      .Description = "This value property displays the Abstract Submission ID of the submission to which the author is being added."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnInsert = True
      .IsReadOnly.OnUpdate = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "NUMERIC_ID"
    End With
    schAbstractSubmissionAuthor.Add(objAbstractSubmissionIdPropertyInfo)


    ' Length is not fixed in this schema: MaxLength comes from the runtime CustomerIDLength
    ' parameter, so the limit follows application configuration. Values are upper-cased and padded
    ' at the front with the character 0, with an empty padding prefix.
    Dim objMasterCustomerIdPropertyInfo As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objMasterCustomerIdPropertyInfo
            .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Master Customer Id"
      .Description = "This value property displays the Master Customer ID of the submission author."
      .IsValueType = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
      .PaddingCharacter = "0"
      .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "CUSTOMER_ID"
    End With
    schAbstractSubmissionAuthor.Add(objMasterCustomerIdPropertyInfo)

    ' Paired with MasterCustomerId to identify a customer in the CustomerInfo,
    ' CustomerAddressDetailInfo and AuthorCustomerActivities relationships and in the first unique
    ' constraint. Required, defaulting to 0, within 0 to 999, so one master customer id can span
    ' at most 1000 sub customer ids.
    Dim objSubCustomerIdPropertyInfo As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
    With objSubCustomerIdPropertyInfo
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Sub Customer Id"
      .Description = "This value property displays the Sub Customer ID of the submitting author."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "SUB_SEQUENCE"
    End With
    schAbstractSubmissionAuthor.Add(objSubCustomerIdPropertyInfo)


    ' Orders the authors of a submission. Combined with the second unique constraint, the range 0
    ' to 999 means one submission can hold at most 1000 distinct sequence values and so at most
    ' 1000 authors. New authors default to 0, so a second author added to the same submission
    ' without setting a sequence collides with one already at 0.
    Dim objAuthorSequencepropertyInfo As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
    With objAuthorSequencepropertyInfo
      .Name = "AuthorSequence"
        .ColumnName = "AUTHOR_SEQUENCE"
        .Type = GetType(System.Int32)
		    .PropertyType = Enumerations.PropertyTypeEnum.Value
		    .Caption = "Author Sequence"
        .Description = "This value property identifies the order in which the authors of the submission will be listed."        
		    .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
		    .AccessModifier = Enumerations.AccessModifiers.Hidden
		    .TypeRef = "SORT_ORDER"
      End With
    schAbstractSubmissionAuthor.Add(objAuthorSequencepropertyInfo)

' Corresponding, presenting and primary are three separate Boolean columns, each defaulting to
' False and none required, so a newly created author starts with no role flag set until the caller
' sets one.
Dim objCorrespondingAuthorFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
    With objCorrespondingAuthorFlagPropertyInfo
      .Name = "CorrespondingAuthorFlag"
            .ColumnName = "CORRESPONDING_AUTHOR_FLAG"
            .Type = GetType(System.Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Corresponding Author Flag"
      .Description = "This value property identifies the corresponding author for a submission.  A submission can only have one corresponding author.  The corresponding author is the person who receives all communications related to the submission."
			.IsValueType = True
        .DefaultValue = False
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "YES_NO"
    End With
        schAbstractSubmissionAuthor.Add(objCorrespondingAuthorFlagPropertyInfo)


        Dim objPresentingAuthorFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
        With objPresentingAuthorFlagPropertyInfo
            .Name = "PresentingAuthorFlag"
            .ColumnName = "PRESENTING_AUTHOR_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Presenting Author Flag"
            .Description = "This value property identifies the author(s) who will present the submission material at a conference.  There can be more than one presenting author.  If the submission is accepted for presentation at a meeting, all presenting authors are flagged as presenting authors on the session or meeting.  Submissions being considered for publication in a journal or magazine would not have any presenting authors."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Hidden
            .TypeRef = "YES_NO"
        End With
        schAbstractSubmissionAuthor.Add(objPresentingAuthorFlagPropertyInfo)

        Dim objPrimaryAuthorFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
        With objPrimaryAuthorFlagPropertyInfo
            .Name = "PrimaryAuthorFlag"
            .ColumnName = "PRIMARY_AUTHOR_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Primary Author Flag"
            .Description = "This value property identifies which author is to be considered the primary author.  "
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Hidden
            .TypeRef = "YES_NO"
        End With
        schAbstractSubmissionAuthor.Add(objPrimaryAuthorFlagPropertyInfo)

        ' Flagged read-only on update, so the membership state recorded when the author row is
        ' inserted is kept afterwards; it defaults to False when not supplied at insert.
        Dim objMemberFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
        With objMemberFlagPropertyInfo
            .Name = "MemberFlag"
            .ColumnName = "MEMBER_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Member Flag"
            .Description = "This value property identifies that an author was a member when the author was associated with the submission.  "
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Hidden
            .TypeRef = "YES_NO"
        End With
        schAbstractSubmissionAuthor.Add(objMemberFlagPropertyInfo)
     
    ' The opposite pattern to MemberFlag: read-only on insert but writable on update, so every new
    ' author starts at the default False and the flag can only be switched on by a later update.
    Dim objDisclosureReceivedFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
    With objDisclosureReceivedFlagPropertyInfo
      .Name = "DisclosureReceivedFlag"
      .ColumnName = "DISCLOSURE_RECEIVED_FLAG"
      .Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Disclosure Received Flag"
      .Description = "This value property identifies that disclosure information was received from the author."
			.IsValueType = True
      .IsReadOnly.OnInsert = True
      .DefaultValue = False

			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "YES_NO"
    End With
    schAbstractSubmissionAuthor.Add(objDisclosureReceivedFlagPropertyInfo)


    ' FirstName and LastName are the only properties in this schema marked available for advanced
    ' search, and both are required. FirstName allows up to 8000 characters as varchar, while
    ' LastName is held to 60 through its own LAST_NAME type reference; both get FirstCharCap
    ' capitalization.
    Dim objFirstNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objFirstNamePropertyInfo
      .Name = "FirstName"
      .ColumnName = "FIRST_NAME"
      .Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "First Name"
      .Description = "This value property displays the author's first name. If the author has a record in the Customer table, the value in this field is set to the value of First_Name for this author in the Customer table."
			.IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .Capitalization = Enumerations.CapitalizationRuleEnum.FirstCharCap
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "varchar"
      .IsAvailableforAdvancedSearch = True
    End With
    schAbstractSubmissionAuthor.Add(objFirstNamePropertyInfo)
    ' Optional, unlike the first and last name, with the same 8000-character varchar limit and
    ' FirstCharCap capitalization as FirstName.
    Dim objMiddleNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objMiddleNamePropertyInfo
      .Name = "MiddleName"
      .ColumnName = "MIDDLE_NAME"
      .Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Middle Name"
      .Description = "This value property displays the author's first name. If the author has a record in the Customer table, the value in this field is set to the value of Middle_Name for this author in the Customer table."
			.IsValueType = True
      .MaxLength = 8000
      .Capitalization = Enumerations.CapitalizationRuleEnum.FirstCharCap
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "varchar"
    End With
    schAbstractSubmissionAuthor.Add(objMiddleNamePropertyInfo)

    Dim objLastNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objLastNamePropertyInfo
      .Name = "LastName"
      .ColumnName = "LAST_NAME"
      .Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Last Name"
      .Description = "This value property displays the author's first name. If the author has a record in the Customer table, the value in this field is set to the value of Last_Name for this author in the Customer table."
			.IsValueType = True
      .IsRequired = True      
      .MaxLength = 60
      .Capitalization = Enumerations.CapitalizationRuleEnum.FirstCharCap
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "LAST_NAME"
      .IsAvailableforAdvancedSearch = True
    End With
    schAbstractSubmissionAuthor.Add(objLastNamePropertyInfo)
    ' Optional free text of up to 8000 characters; unlike the name parts it has no capitalization
    ' rule, so no casing is applied.
    Dim objNameCredentialsPropertyInfo As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objNameCredentialsPropertyInfo
      .Name = "NameCredentials"
      .ColumnName = "NAME_CREDENTIALS"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Name Credentials"
      .Description = "This value property displays the author's professional accreditations and other credentials."
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "varchar"
    End With
    schAbstractSubmissionAuthor.Add(objNameCredentialsPropertyInfo)

    ' The salutation, search and label names share the FULL_NAME type reference and an
    ' 80-character limit; only FormalSalutation is optional, while InformalSalutation, SearchName
    ' and LabelName are required, so a new author needs those three filled to satisfy the schema.
    Dim objFormalSalutationPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objFormalSalutationPropertyInfo
      .Name = "FormalSalutation"
			.ColumnName = "FORMAL_SALUTATION"
			.Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Formal Salutation"
      .Description = "This value property displays the customer's formal salutation.."
			.IsValueType = True
			.MaxLength = 80
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "FULL_NAME"

    End With
		schAbstractSubmissionAuthor.Add(objFormalSalutationPropertyInfo)

		Dim objInformalSalutationPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objInformalSalutationPropertyInfo
      .Name = "InformalSalutation"
			.ColumnName = "INFORMAL_SALUTATION"
			.Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "Informal Salutation"
      .Description = "This value property displays the author's informal salutation."
			.IsValueType = True
      .IsRequired = True
      .MaxLength = 80
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "FULL_NAME"

    End With
    schAbstractSubmissionAuthor.Add(objInformalSalutationPropertyInfo)

    Dim objSearchNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objSearchNamePropertyInfo
      .Name = "SearchName"
      .ColumnName = "SEARCH_NAME"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Search Name"
      .Description = "This value property displays the author's search name, which is a calculated field created by the system.  "
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "FULL_NAME"

    End With
    schAbstractSubmissionAuthor.Add(objSearchNamePropertyInfo)
    Dim objLabelNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objLabelNamePropertyInfo
      .Name = "LabelName"
      .ColumnName = "LABEL_NAME"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Label Name"
      .Description = "This value property displays the author's label name, which is a calculated field created by the system.  "
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "FULL_NAME"

    End With
    schAbstractSubmissionAuthor.Add(objLabelNamePropertyInfo)

    ' Selects which customer address the author's address fields describe; together with
    ' MasterCustomerId, SubCustomerId and AddressTypeCode it forms the four-part match of the
    ' CustomerAddressDetailInfo lookup. Optional, within 0 to 999999999999.
    Dim objCustomerAddressIdPropertyInfo As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
    With objCustomerAddressIdPropertyInfo
      .Name = "CustomerAddressId"
      .ColumnName = "CUS_ADDRESS_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Customer Address Id"
      .Description = "If the author has a record in the Customer table, then this value property defaults to the address ID of the author’s primary address.  "
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "NUMERIC_ID"
    End With
    schAbstractSubmissionAuthor.Add(objCustomerAddressIdPropertyInfo)
    ' Company and department lines are optional, limited to 80 characters each and carry no
    ' capitalization rule.
    Dim objCompanyInstitutionNamePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objCompanyInstitutionNamePropertyInfo
      .Name = "CompanyInstitutionName"
      .ColumnName = "COMPANY_INSTITUTION_NAME"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Company Institution Name"
      .Description = "This value property displays the name of the company that should be included in the address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "FULL_NAME"

    End With
    schAbstractSubmissionAuthor.Add(objCompanyInstitutionNamePropertyInfo)


    Dim objDepartmentPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objDepartmentPropertyInfo
      .Name = "Department"
      .ColumnName = "DEPARTMENT"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Department"
      .Description = "This value property displays the name of the department that should be included in the address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "FULL_NAME"

    End With
    schAbstractSubmissionAuthor.Add(objDepartmentPropertyInfo)

    ' Four free-form address lines follow the same pattern: all optional, 80 characters, the
    ' ADDRESS_LINE type reference, and no capitalization or validation rule.
    Dim objAddress1PropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objAddress1PropertyInfo
      .Name = "Address1"
      .ColumnName = "ADDRESS_1"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Address 1"
      .Description = "This value property displays the first address line of the author’s address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "ADDRESS_LINE"

    End With
    schAbstractSubmissionAuthor.Add(objAddress1PropertyInfo)
    Dim objAddress2PropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objAddress2PropertyInfo
      .Name = "Address2"
      .ColumnName = "ADDRESS_2"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Address 2"
      .Description = "This value property displays the second address line of the author’s address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "ADDRESS_LINE"

    End With
    schAbstractSubmissionAuthor.Add(objAddress2PropertyInfo)
    Dim objAddress3PropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objAddress3PropertyInfo
      .Name = "Address3"
      .ColumnName = "ADDRESS_3"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Address 3"
      .Description = "This value property displays the third address line of the author’s address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "ADDRESS_LINE"

    End With
    schAbstractSubmissionAuthor.Add(objAddress3PropertyInfo)
    Dim objAddress4PropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objAddress4PropertyInfo
      .Name = "Address4"
      .ColumnName = "ADDRESS_4"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Address 4"
      .Description = "This value property displays the fourth address line of the author’s address.  "
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "ADDRESS_LINE"

    End With
    schAbstractSubmissionAuthor.Add(objAddress4PropertyInfo)
    ' City is title-cased with FirstCharCap and limited to 40 characters; it is also the sole
    ' matching key of the CityInfo relationship below.
    Dim objCityPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objCityPropertyInfo
      .Name = "City"
      .ColumnName = "CITY"
      .Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "City"
      .Description = "This value property displays the city of the author's address."
			.IsValueType = True
      .MaxLength = 40
      .Capitalization = Enumerations.CapitalizationRuleEnum.FirstCharCap
			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "ADDRESS_CITY"

    End With
    schAbstractSubmissionAuthor.Add(objCityPropertyInfo)

    ' State is stored upper-case, up to 40 characters. The StateInfo relationship matches it to
    ' the target's StateCode together with CountryCode, so a state value finds its row only when
    ' the country matches as well.
    Dim objStatePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objStatePropertyInfo
      .Name = "State"
      .ColumnName = "STATE"
      .Type = GetType(System.String)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
			.Caption = "State"
      .Description = "This value property displays the state of the author's address."
			.IsValueType = True
      .MaxLength = 40
      .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps

			.AccessModifier = Enumerations.AccessModifiers.Hidden
			.TypeRef = "STATE_CODE"

    End With
    schAbstractSubmissionAuthor.Add(objStatePropertyInfo)


    ' Up to 15 characters with no capitalization or format rule; it is the sole matching key of
    ' the PostalCodeInfo relationship.
    Dim objPostalCodePropertyInfo As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objPostalCodePropertyInfo
      .Name = "PostalCode"
      .ColumnName = "POSTAL_CODE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Postal Code"
      .Description = "This value property displays the postal code of the author's address."
      .IsValueType = True
      .MaxLength = 15
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "POSTAL_CODE"
    End With
    schAbstractSubmissionAuthor.Add(objPostalCodePropertyInfo)


    Dim objConfidentialAddressFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
    With objConfidentialAddressFlagPropertyInfo
      .Name = "ConfidentialAddressFlag"
      .ColumnName = "CONFIDENTIAL_ADDRESS_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Confidential Address Flag"
      .Description = "This value property displays the Confidential Address flag."
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "YES_NO"
    End With
    schAbstractSubmissionAuthor.Add(objConfidentialAddressFlagPropertyInfo)


    Dim objEmailAddressPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objEmailAddressPropertyInfo
      .Name = "EmailAddress"
      .ColumnName = "EMAIL_ADDRESS"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Email Address"
      .Description = "This value property displays the author's email address."
      .IsValueType = True
      .MaxLength = 100
      .ValidationExpression = "^.+@[\w-]+(\.[\w-]+)+$"
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "EMAIL_ADDRESS"

    End With
    schAbstractSubmissionAuthor.Add(objEmailAddressPropertyInfo)

    ' Phone and fax are plain varchar strings of up to 100 characters; unlike EmailAddress they
    ' carry no validation expression, so any text within the limit is accepted.
    Dim objPhonePropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objPhonePropertyInfo
      .Name = "Phone"
      .ColumnName = "PHONE"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Phone"
      .Description = "This value property displays the author's phone number."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "varchar"

    End With
    schAbstractSubmissionAuthor.Add(objPhonePropertyInfo)

    Dim objFaxPropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
    With objFaxPropertyInfo
      .Name = "Fax"
      .ColumnName = "FAX"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Fax"
      .Description = "This value property displays the author's fax number."
      .IsValueType = True
      .MaxLength = 100
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "varchar"

    End With
    schAbstractSubmissionAuthor.Add(objFaxPropertyInfo)
    ' The only Boolean in this schema that defaults to True, so a new author permits publication
    ' of phone, fax and email unless the flag is switched off explicitly.
    Dim objCanPublishPhoneFaxEmailFlagPropertyInfo As Core.BooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo
    With objCanPublishPhoneFaxEmailFlagPropertyInfo
      .Name = "CanPublishPhoneFaxEmailFlag"
      .ColumnName = "CAN_PUBLISH_PHONE_FAX_EMAIL_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Can Publish Phone Fax Email Flag"
      .Description = "This value property identifies whether the author gives permission for his/her contact information to be published."
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .TypeRef = "YES_NO"
    End With
    schAbstractSubmissionAuthor.Add(objCanPublishPhoneFaxEmailFlagPropertyInfo)


    ' Audit columns: the added date and user are required, while the changed pair is optional, so
    ' a row that has never been updated can leave them empty. User ids are upper-cased and capped
    ' at 20 characters.
    Dim objAddedOnpropertyInfo As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
		    With objAddedOnpropertyInfo
			    .Name = "AddedOn"
			    .ColumnName = "ADDDATE"
			    .Type = GetType(System.DateTime)
			    .PropertyType = Enumerations.PropertyTypeEnum.Value
			    .Caption = "Added On"
          .Description = "This value property displays the date the record was created."
			    .IsValueType = True
          .IsRequired = True
			    .AccessModifier = Enumerations.AccessModifiers.Hidden
			    .TypeRef = "datetime"
		    End With
		    schAbstractSubmissionAuthor.Add(objAddedOnpropertyInfo)

		    Dim objAddedBypropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
		    With objAddedBypropertyInfo
			    .Name = "AddedBy"
			    .ColumnName = "ADDOPER"
			    .Type = GetType(System.String)
			    .PropertyType = Enumerations.PropertyTypeEnum.Value
			    .Caption = "Added By"
          .Description = "This value property displays the user ID of the person who created the record."
			    .IsValueType = True
          .IsRequired = True
			    .MaxLength = 20
			    .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
			    .AccessModifier = Enumerations.AccessModifiers.Hidden
			    .TypeRef = "USER_ID"
		    End With
		    schAbstractSubmissionAuthor.Add(objAddedBypropertyInfo)

		    Dim objChangedOnpropertyInfo As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
		    With objChangedOnpropertyInfo
			    .Name = "ChangedOn"
			    .ColumnName = "MODDATE"
			    .Type = GetType(System.DateTime)
			    .PropertyType = Enumerations.PropertyTypeEnum.Value
			    .Caption = "Changed On"
          .Description = "This value property displays the date the record was last modified."
			    .IsValueType = True
			    .AccessModifier = Enumerations.AccessModifiers.Hidden
			    .TypeRef = "datetime"
		    End With
		    schAbstractSubmissionAuthor.Add(objChangedOnpropertyInfo)

		    Dim objChangedBypropertyInfo AS Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
		    With objChangedBypropertyInfo
			    .Name = "ChangedBy"
			    .ColumnName = "MODOPER"
			    .Type = GetType(System.String)
			    .PropertyType = Enumerations.PropertyTypeEnum.Value
			    .Caption = "Changed By"
          .Description = "This value property displays the user ID of the person who last modified the record."
			    .IsValueType = True
			    .MaxLength = 20
			    .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
			    .AccessModifier = Enumerations.AccessModifiers.Hidden
			    .TypeRef = "USER_ID"

      End With
		    schAbstractSubmissionAuthor.Add(objChangedBypropertyInfo)

		    ' Required long in the same 0 to 999999999999 range as the ids; it takes part in no
		    ' relationship or unique constraint declared here.
		    Dim objConcurrencyIdPropertyInfo As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
		    With objConcurrencyIdPropertyInfo
			    .Name = "ConcurrencyId"
			    .ColumnName = "CONCURRENCY_ID"
			    .Type = GetType(System.Int64)
			    .PropertyType = Enumerations.PropertyTypeEnum.Value
			    .Caption = "Concurrency Id"
          .Description = "This value property displays the concurrency ID."
			    .IsValueType = True
          .IsRequired = True
          .MinValue = 0
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.Hidden
			    .TypeRef = "CONCURRENCY_ID"
		    End With
        schAbstractSubmissionAuthor.Add(objConcurrencyIdPropertyInfo)

        ' Repeats the MasterCustomerId rules: length from CustomerIDLength, upper case and zero
        ' prefix padding. It is optional and used in no relationship declared here.
        Dim objEmployerMasterCustomerIdPropertyInfo As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With objEmployerMasterCustomerIdPropertyInfo
            .Name = "EmployerMasterCustomerId"
            .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Employer Master Customer Id"
            .Description = "This value property displays the primary employer's master customer id"
            .IsValueType = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Prefix
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Hidden
            .TypeRef = "CUSTOMER_ID"
        End With
        schAbstractSubmissionAuthor.Add(objEmployerMasterCustomerIdPropertyInfo)

        ' Unlike SubCustomerId it is not required, has no default and sets only MaxValue 999, with
        ' no MinValue.
        Dim objEmployerSubCustomerIdPropertyInfo As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
        With objEmployerSubCustomerIdPropertyInfo
            .Name = "EmployerSubCustomerId"
            .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Employer Sub Customer Id"
            .Description = "This value property displays the primary employer's sub customer id"
            .IsValueType = True
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Hidden
            .TypeRef = "SUB_SEQUENCE"
        End With
        schAbstractSubmissionAuthor.Add(objEmployerSubCustomerIdPropertyInfo)


    ' Code properties store an AppCode whose permitted values are selected by the Type and
    ' Subsystem parameters. AuthorRoleCode is the only required code property; its values come
    ' from the AUTHOR_ROLE codes of the ABS subsystem, whereas the address type and name prefix
    ' and suffix codes below use CUS lists.
    Dim objAuthorRoleCodePropertyInfo As Core.CodePropertyInfo = New Core.CodePropertyInfo
    With objAuthorRoleCodePropertyInfo
      .Name = "AuthorRoleCode"
      .ColumnName = "AUTHOR_ROLE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(Core.AppCode)
      .Caption = "Author Role Code"
      .Description = "This code property identifies identify the role the author had in the preparation of the submission.  "
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Hidden


      .Parameters.Add(New Core.CodeParameter("Type", "AUTHOR_ROLE"))
      .Parameters.Add(New Core.CodeParameter("Subsystem", "ABS"))
    End With
    schAbstractSubmissionAuthor.Add(objAuthorRoleCodePropertyInfo)
    ' Optional; besides restricting values to the ADDRESS_TYPE list, it is the fourth pair of the
    ' CustomerAddressDetailInfo match, so changing it makes that lookup resolve against a
    ' different address detail row.
    Dim objAddressTypeCodePropertyInfo As Core.CodePropertyInfo = New Core.CodePropertyInfo
    With objAddressTypeCodePropertyInfo
      .Name = "AddressTypeCode"
      .ColumnName = "ADDRESS_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(Core.AppCode)
      .Caption = "Address Type Code"
      .Description = "If the author has a record in the Customer table, then this code property defaults to the AddressTypeCode of the author’s primary address.  "
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .Parameters.Add(New Core.CodeParameter("Type", "ADDRESS_TYPE"))
      .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS"))
    End With
    schAbstractSubmissionAuthor.Add(objAddressTypeCodePropertyInfo)
    Dim objNamePrefixCodePropertyInfo As Core.CodePropertyInfo = New Core.CodePropertyInfo
    With objNamePrefixCodePropertyInfo
      .Name = "NamePrefix"
      .ColumnName = "NAME_PREFIX"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(Core.AppCode)
      .Caption = "Name Prefix"
      .Description = "This code property displays the prefixes available to add to the customer's record."
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS"))
      .Parameters.Add(New Core.CodeParameter("Type", "NAME_PREFIX"))
    End With
    schAbstractSubmissionAuthor.Add(objNamePrefixCodePropertyInfo)

    Dim objNameSuffixCodePropertyInfo As Core.CodePropertyInfo = New Core.CodePropertyInfo
    With objNameSuffixCodePropertyInfo
      .Name = "NameSuffix"
      .ColumnName = "NAME_SUFFIX"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(Core.AppCode)
      .Caption = "Name Suffix"
      .Description = "This code property displays the suffixes available to add to the customer's record."
      .AccessModifier = Enumerations.AccessModifiers.Hidden
      .Parameters.Add(New Core.CodeParameter("Subsystem", "CUS"))
      .Parameters.Add(New Core.CodeParameter("Type", "NAME_SUFFIX"))
    End With
    schAbstractSubmissionAuthor.Add(objNameSuffixCodePropertyInfo)


    ' Uses the CountryCode type instead of Core.AppCode and carries no Type or Subsystem
    ' parameters; it is the matching key of CountryInfo and the first half of the StateInfo match.
    Dim objCountryCodePropertyInfo As Core.CodePropertyInfo = New Core.CodePropertyInfo
    With objCountryCodePropertyInfo
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
      .IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.Code
			.Type = GetType(CountryCode)
			.Caption = "Country"
      .Description = "This code property displays the country code of the author's address."
			.AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
		schAbstractSubmissionAuthor.Add(objCountryCodePropertyInfo)

    ' Parent lookup of the customer record: MinOccurs 0 and MaxOccurs 1 allow no match or one, and
    ' a match needs both MasterCustomerId and SubCustomerId equal. None of the list properties
    ' sets a ColumnName; they are tied to the author only through their relationship pairs.
    Dim objCustomerInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
		With objCustomerInfoPropertyInfo
      .Name = "CustomerInfo"
      .Type = GetType(API.CustomerInfo.ICustomer)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)

      .Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
      .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
			.AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
    schAbstractSubmissionAuthor.Add(objCustomerInfoPropertyInfo)

        ' Parent lookup of the owning submission by AbstractSubmissionId alone, allowing no match
        ' or one.
        Dim objAbstractSubmissionInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
        With objAbstractSubmissionInfoPropertyInfo
            .Name = "AbstractSubmissionInfo"
            .Type = GetType(API.AbstractInfo.IAbstractSubmission)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays information about the submission type."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractSubmissions)

            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
            .AccessModifier = Enumerations.AccessModifiers.Hidden
        End With
        schAbstractSubmissionAuthor.Add(objAbstractSubmissionInfoPropertyInfo)

        ' Matched on four pairs, so MasterCustomerId, SubCustomerId, CustomerAddressId and
        ' AddressTypeCode must all agree with a single address detail row for the lookup to find
        ' it.
        Dim objCustomerAddressDetailInfoPropertyInfo AS Core.ListPropertyInfo = New Core.ListPropertyInfo
		With objCustomerAddressDetailInfoPropertyInfo
      .Name = "CustomerAddressDetailInfo"
      .Type = GetType(API.CustomerInfo.ICustomerAddressDetail)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer's address."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerAddressDetails)

      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
      .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True))
      .Relationship.Add(New Core.RelationshipPair("CustomerAddressId", "CustomerAddressId", True))
      .Relationship.Add(New Core.RelationshipPair("AddressTypeCode", "AddressTypeCode", True))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent

      .AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
    schAbstractSubmissionAuthor.Add(objCustomerAddressDetailInfoPropertyInfo)

    Dim objCountryInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
		With objCountryInfoPropertyInfo
      .Name = "CountryInfo"
      .Type = GetType(API.ApplicationInfo.IApplicationCountry)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer's country."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationCountries)

      .Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
			.AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
    schAbstractSubmissionAuthor.Add(objCountryInfoPropertyInfo)

    Dim objStateInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
		With objStateInfoPropertyInfo
      .Name = "StateInfo"
      .Type = GetType(API.ApplicationInfo.IApplicationState)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer's state."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationStates)

      .Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(New Core.RelationshipPair("CountryCode", "CountryCode", True))
			' StateInfo is the only relationship whose local and target names differ: the author's
			' State is compared with the target's StateCode.
			.Relationship.Add(New Core.RelationshipPair("State", "StateCode", True))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
			.AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
    schAbstractSubmissionAuthor.Add(objStateInfoPropertyInfo)

		' PostalCodeInfo and CityInfo both target the IApplicationPostalCodes collection, one
		' matching on PostalCode and the other on City, each declared with MinOccurs and MaxOccurs
		' of 0.
		Dim objPostalCodeInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
    With objPostalCodeInfoPropertyInfo
      .Name = "PostalCodeInfo"
      .Type = GetType(API.ApplicationInfo.IApplicationPostalCodes)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer's zip code."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationPostalCodes)

      .Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("PostalCode", "PostalCode", True))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
			.AccessModifier = Enumerations.AccessModifiers.Hidden
		End With
		schAbstractSubmissionAuthor.Add(objPostalCodeInfoPropertyInfo)

		Dim objCityInfoPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
    With objCityInfoPropertyInfo
      .Name = "CityInfo"
      .Type = GetType(API.ApplicationInfo.IApplicationPostalCodes)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
      .Description = "This list property displays information about the customer's city."
			.IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationPostalCodes)

      .Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("City", "City", True))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
      .AccessModifier = Enumerations.AccessModifiers.Hidden
    End With
    schAbstractSubmissionAuthor.Add(objCityInfoPropertyInfo)
        ' AutoChild lists differ from the parent lookups above: their key pairs carry
        ' ValuePropogationFlags Insert Or Delete, a bitwise combination of both flags. The
        ' disclosures are matched on AbstractSubmissionAuthorId alone, the key generated up front
        ' for each author.
        Dim objAbstractSubmissionAuthorDisclosuresPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
        With objAbstractSubmissionAuthorDisclosuresPropertyInfo
            .Name = "AbstractSubmissionAuthorDisclosures"
            .Type = GetType(API.AbstractInfo.IAbstractSubmissionAuthorDisclosures)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = ""
            .Description = "This list property displays information about the customer's author disclosure questions."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AbstractInfo.IAbstractSubmissionAuthorDisclosures)

            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionAuthorId", "AbstractSubmissionAuthorId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AutoChild
            .AccessModifier = Enumerations.AccessModifiers.Hidden
        End With
        schAbstractSubmissionAuthor.Add(objAbstractSubmissionAuthorDisclosuresPropertyInfo)

        ' Product related customers are matched on both the submission id and the author id, so
        ' only rows belonging to this author within this submission are related.
        Dim objProductRelatedCustomersPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
        With objProductRelatedCustomersPropertyInfo
            .Name = "ProductRelatedCustomers"
            .Type = GetType(API.ProductInfo.IProductRelatedCustomers)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Product Related Customers"
            .Description = "This list property will return all the Product Related Customers for which the AbstractSubmissionAuthorId is maching with AbstractSubmissionAuthor"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProductRelatedCustomers)

            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionAuthorId", "AbstractSubmissionAuthorId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AutoChild
            .AccessModifier = Enumerations.AccessModifiers.Hidden
        End With
        schAbstractSubmissionAuthor.Add(objProductRelatedCustomersPropertyInfo)


        ' Customer activities are matched on the customer and the submission but not on
        ' AbstractSubmissionAuthorId, so the relation follows the person through MasterCustomerId
        ' and SubCustomerId rather than this particular author row.
        Dim objAuthorCustomerActivitiesPropertyInfo As Core.ListPropertyInfo = New Core.ListPropertyInfo
        With objAuthorCustomerActivitiesPropertyInfo
            .Name = "AuthorCustomerActivities"
            .Type = GetType(API.CustomerInfo.ICustomerActivities)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "AuthorCustomerActivities"
            .Description = "This list property will return all the customer activities of Abstract Submission Author"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomerActivities)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.Add(New Core.RelationshipPair("AbstractSubmissionId", "AbstractSubmissionId", True, Enumerations.ValuePropogationFlags.Insert Or Enumerations.ValuePropogationFlags.Delete))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.AutoChild
            .AccessModifier = Enumerations.AccessModifiers.Hidden
        End With
        schAbstractSubmissionAuthor.Add(objAuthorCustomerActivitiesPropertyInfo)


        ' Each unique constraint is appended as an empty PropertyInfoList and then filled through
        ' index Count - 1, the list just added; with no constraints yet, Count becomes 1 and index
        ' 0 is filled. Properties are looked up by name, so this has to come after they were added
        ' above.
        schAbstractSubmissionAuthor.UniqueConstraints.Add(New Core.PropertyInfoList)
        With schAbstractSubmissionAuthor.UniqueConstraints(schAbstractSubmissionAuthor.UniqueConstraints.Count - 1)
            .Add(schAbstractSubmissionAuthor.Item("AbstractSubmissionId"))
            .Add(schAbstractSubmissionAuthor.Item("MasterCustomerId"))
            .Add(schAbstractSubmissionAuthor.Item("SubCustomerId"))
        End With
        'Constraint 1 will check Abstract Submission's , MasterCustomerId,SubCustomerId will be unique all the time.

        schAbstractSubmissionAuthor.UniqueConstraints.Add(New Core.PropertyInfoList)
        ' The same pattern again: the first constraint already exists, so Count is 2 and index 1,
        ' the new list, receives the submission id and author sequence.
        With schAbstractSubmissionAuthor.UniqueConstraints(schAbstractSubmissionAuthor.UniqueConstraints.Count - 1)
            .Add(schAbstractSubmissionAuthor.Item("AbstractSubmissionId"))
            .Add(schAbstractSubmissionAuthor.Item("AuthorSequence"))
        End With

        ' Constraint 2 will check Abstract Submission's , AuthorSequence will be unique all the time.


        Me.Schemas.Add(schAbstractSubmissionAuthor)
    End Sub

#End Region 'Schema Definition


    ''' <summary>
    ''' Shared, so binding code can obtain author property descriptors without an instance. The item
    ''' class is resolved from its interface and then searched by reflection for a public static
    ''' PropertyDescriptors method; FlattenHierarchy lets a method declared on a base class of the
    ''' item type be found as well.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim objType As Type
        Dim objMethod As System.Reflection.MethodInfo

        'Determine the type of the item class from the item interface
        objType = App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractSubmissionAuthor))

        'Retrieve a reference to the static PropertyDescriptors() method from the item class
        objMethod = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' When the item class has no such method, the standard TypeDescriptor description of the
        ' item type's properties is returned instead.
        If objMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
        Else
            ' Invoked as a static method, with no instance and no arguments; the Object result is
            ' returned as a PropertyDescriptorCollection through implicit conversion.
            Return objMethod.Invoke(Nothing, Nothing)
        End If
    End Function
  End Class
End Namespace
