' Defines a typed collection of award nominee document objects on top of a generic business object
' collection, together with the column-level schema for the AWD_NOMINEE_DOCUMENT table.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' Global.App.GetAPITypeForInterface. InitializeSchema later reads _ListInterface to name the
' schema, so it relies on InitializeClass having run first. The typed members mostly cast to and
' from IAwardNomineeDocument and hand the work to the base class, while Fill narrows the base
' filter to one document id before loading. The shared PropertyDescriptors function exposes the
' item type's property descriptors for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo
''' <summary>
''' The attributes let the collection be serialized and offered as a bindable list, and the
''' Description text is what component designers show for the type.
''' </summary>
<Serializable()>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.Description("A collection of Award Nominee Document objects")>
<System.ComponentModel.ListBindable(True)>
Public Class AwardNomineeDocuments
  Inherits CALNENIX.API.Core.BusinessObjectCollection
  Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments

  ''' <summary>
  ''' All four constructors only forward to the matching base constructor; setup specific to this
  ''' type lives in the InitializeClass and InitializeSchema overrides below.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor paired with the Serializable attribute; it hands the
  ''' SerializationInfo and context straight to the base, so restored state comes from there.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Protected Overrides Sub InitializeClass()
    ' A name already supplied is kept; only an empty name is replaced with the default collection
    ' name.
    If Me.Name.Length = 0 Then
      Me.Name = "AwardNomineeDocuments"
    End If

    Me.CALNENIXNamespace = 39

    ' Our definition to the base class that we are a list and it is an Award Nominee Document object
    Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocuments)
    ' Each concrete type is resolved from the interface assigned just above it, so an interface
    ' must be set before its lookup; _ListInterface is also read again by InitializeSchema to name
    ' the schema.
    Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocument)
    Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface) ' Type of object Award Nominee Documents manages

  End Sub

  ''' <summary>
  ''' Shadows the untyped base indexer so callers get IAwardNomineeDocument directly. Out-of-range
  ''' indices return Nothing instead of raising: with three items, indices 0 to 2 return items while
  ''' -1 or 3 return Nothing, so callers must check the result before use.
  ''' </summary>
  Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeDocument Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.Item
    Get
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
        Return CType(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardNomineeDocument)
      Else
        Return CType(Nothing, CALNENIX.API.AwardInfo.IAwardNomineeDocument)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Reset comes first so that the id added next is the only criterion set here. The Long id is
  ''' stored as text, e.g. 1234 becomes "1234", and the parameterless base Fill then runs with that
  ''' filter.
  ''' </summary>
  Public Overridable Overloads Sub Fill(AwardNomineeDocumentId As Long) Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.Fill
    Me.Filter.Reset()
    Me.Filter.Add("AwardNomineeDocumentId", CStr(AwardNomineeDocumentId))
    Me.Fill()
  End Sub

  ''' <summary>
  ''' The value returned is Count - 1 taken after the base Add: adding to a collection of two items
  ''' makes Count 3 and returns 2, the last index.
  ''' </summary>
  Public Function Add(Item As CALNENIX.API.AwardInfo.IAwardNomineeDocument) As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.Add
    Call MyBase.Add(Item)
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' Typed wrapper over the base AddNew; CType raises InvalidCastException if the returned object
  ''' does not implement IAwardNomineeDocument, which is why _ItemType is resolved from that
  ''' interface in InitializeClass.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeDocument Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.AddNew
    Return CType(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardNomineeDocument)
  End Function

  ''' <summary>
  ''' Unlike AddNew, this builds the object through BaseCreateNew and marks it as new here by
  ''' setting IsNewObjectFlag before returning the typed reference.
  ''' </summary>
  Public Shadows Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeDocument Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.CreateNew
    Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return CType(obj, CALNENIX.API.AwardInfo.IAwardNomineeDocument)
  End Function

  ''' <summary>
  ''' Typed pass-through to the base Remove, taking the item itself rather than an index.
  ''' </summary>
  Public Sub Remove(Item As CALNENIX.API.AwardInfo.IAwardNomineeDocument) Implements CALNENIX.API.AwardInfo.IAwardNomineeDocuments.Remove
    Call MyBase.Remove(Item)
  End Sub

  Protected Overrides Sub InitializeSchema()

    ' Builds one schema for the item's properties. Table-backed value properties carry a
    ' ColumnName, the code property and four list relationships link to other collections, and the
    ' last four value properties have no column. The schema is added to Schemas only at the end,
    ' after every property is attached.
    Dim ISch As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
    ' The schema is named after the list interface's full name, so InitializeClass must already
    ' have stored _ListInterface; with it still Nothing this line cannot run.
    ISch.Name = Me._ListInterface.FullName
    ISch.ItemCaption = "Award Nominee Document"
    ISch.TableName = "AWD_NOMINEE_DOCUMENT"
    ISch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' OrganizationId and OrganizationUnitId share the same shape: required, at most 8 characters,
    ' forced to upper case, and typed by the ORG reference.
    Dim organizationIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With organizationIdInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Organization Id"
      .Description = "This value property displays the name of the organization."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "ORG"
    End With
    ISch.Add(organizationIdInfo)

    Dim organizationUnitIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With organizationUnitIdInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Organization Unit."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "ORG"
    End With
    ISch.Add(organizationUnitIdInfo)

    ' This is the only property with a KeyPosition, so AwardNomineeDocumentId alone forms the key.
    ' It is auto-numbered with the number generated up front, and its range of 0 to 999999999999
    ' allows up to twelve digits.
    Dim awardNomineeDocumentIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With awardNomineeDocumentIdInfo
      .Name = "AwardNomineeDocumentId"
      .ColumnName = "AWARD_NOMINEE_DOCUMENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Award Nominee Document Id"
      .Description = "This value property displays the Award Nominee Document Id."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    ISch.Add(awardNomineeDocumentIdInfo)

    ' AwardId allows negative values down to -999999999999, unlike the document and nominee ids,
    ' whose minimum is 0.
    Dim awardIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With awardIdInfo
      .Name = "AwardId"
      .ColumnName = "AWARD_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Award Id"
      .Description = "This value property displays the Award Id."
      .IsValueType = True
      .IsRequired = True
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    ISch.Add(awardIdInfo)

    ' AwardDocumentId is one of two properties flagged for advanced search, the other being
    ' AwardNomineeNominationId.
    Dim awardDocumentIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With awardDocumentIdInfo
      .Name = "AwardDocumentId"
      .ColumnName = "AWARD_DOCUMENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Award Document Id"
      .Description = "This value property displays the Award Document Id."
      .IsValueType = True
      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    ISch.Add(awardDocumentIdInfo)

    ' AwardNomineeId is the only Long property in this schema not marked IsRequired.
    Dim awardNomineeIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With awardNomineeIdInfo
      .Name = "AwardNomineeId"
      .ColumnName = "AWARD_NOMINEE_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Award Nominee Id"
      .Description = "This value property displays the Award Nominee Id."
      .IsValueType = True
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
    End With
    ISch.Add(awardNomineeIdInfo)

    ' Shares the signed twelve-digit range of AwardId and is both required and available for
    ' advanced search.
    Dim awardNomineeNominationIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With awardNomineeNominationIdInfo
      .Name = "AwardNomineeNominationId"
      .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Award Nominee Nomination Id"
      .Description = "This value property displays the Award Nominee Nomination Id."
      .IsValueType = True
      .IsRequired = True
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "NUMERIC_ID"
      .IsAvailableforAdvancedSearch = True
    End With
    ISch.Add(awardNomineeNominationIdInfo)

    ' URL is required and read-only on update, with up to 200 characters typed by FILE_PATH;
    ' UploadSubFolder below is read-only on update in the same way but is not required.
    Dim urlInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With urlInfo
      .Name = "URL"
      .ColumnName = "URL"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "URL"
      .Description = "This value property displays the URL."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = 200
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "FILE_PATH"
    End With
    ISch.Add(urlInfo)

    ' ActualFileName uses the same 200-character FILE_PATH shape as URL but is neither required
    ' nor read-only on update.
    Dim actualFileNameInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With actualFileNameInfo
      .Name = "ActualFileName"
      .ColumnName = "ACTUAL_FILE_NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Actual File Name"
      .Description = "This value property displays the Actual File Name."
      .IsValueType = True
      .MaxLength = 200
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "FILE_PATH"
    End With
    ISch.Add(actualFileNameInfo)

    ' Audit columns: the ADDOPER and MODOPER user ids are limited to 20 upper-case characters, and
    ' of the four audit properties only AddedOn is required.
    Dim addedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With addedByInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who added this record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    ISch.Add(addedByInfo)

    Dim addedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo()
    With addedOnInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added On"
      .Description = "This value property displays the date when the record was added."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    ISch.Add(addedOnInfo)

    Dim changedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With changedByInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Changed By"
      .Description = "This value property displays the name of the user that last modified this record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    ISch.Add(changedByInfo)

    Dim changedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo()
    With changedOnInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Changed On"
      .Description = "This value property displays the date when this record was last modified."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    ISch.Add(changedOnInfo)

    ' ConcurrencyId is required, defaults to 0, and shares the signed range of -999999999999 to
    ' 999999999999 used by AwardId.
    Dim concurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo()
    With concurrencyIdInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "CONCURRENCY_ID"
    End With
    ISch.Add(concurrencyIdInfo)

    ' Defaults to False and is stored in FILE_UPLOADED_FROM_WEB_FLAG with the YES_NO type
    ' reference.
    Dim fileUploadedFromWebFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
    With fileUploadedFromWebFlagInfo
      .Name = "FileUploadedFromWebFlag"
      .ColumnName = "FILE_UPLOADED_FROM_WEB_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "FileUploadedFromWebFlag"
      .Description = "This property is set to TRUE if the file is uploaded from the web"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "YES_NO"
    End With
    ISch.Add(fileUploadedFromWebFlagInfo)

    Dim uploadSubFolderInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With uploadSubFolderInfo
      .Name = "UploadSubFolder"
      .ColumnName = "UPLOAD_SUBFOLDER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Upload SubFolder"
      .Description = ""
      .IsValueType = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = 200
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "FILE_PATH"
    End With
    ISch.Add(uploadSubFolderInfo)

    ' The two CodeParameter entries narrow the AppCode lookup to Subsystem AWD and Type
    ' DOCUMENT_TYPE; DocumentTypeCode is also one of the matching keys in the DocumentInfo
    ' relationship below.
    Dim documentTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo()
    With documentTypeCodeInfo
      .Name = "DocumentTypeCode"
      .ColumnName = "DOCUMENT_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Code
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Type"
      .Description = "This code property displays the Document Type Code."
      .IsRequired = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD"))
      .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "DOCUMENT_TYPE"))
    End With
    ISch.Add(documentTypeCodeInfo)

    ' DocumentInfo links to at most one award program document (MinOccurs 0, MaxOccurs 1) by
    ' matching five properties, including DocumentTypeCode and AwardDocumentId; unlike the three
    ' relationships after it, its pairs carry no ValuePropogationFlags.Copy.
    Dim documentInfoInfo As New CALNENIX.API.Core.ListPropertyInfo()
    With documentInfoInfo
      .Name = "DocumentInfo"
      .Type = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocument)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "Document Info"
      .Description = "This list property displays the attachment details for an award program."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocuments)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
      .Relationship.Add(New RelationshipPair("DocumentTypeCode", "DocumentTypeCode", True))
      .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True))
      .Relationship.Add(New RelationshipPair("AwardDocumentId", "AwardDocumentId", True))
      .Relationship.RelationshipType = RelationshipTypeEnum.IsChildOf
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(documentInfoInfo)

    ' AwardProgram matches on organization, unit and AwardId, with each pair marked
    ' ValuePropogationFlags.Copy, and allows zero or one related program.
    Dim awardProgramInfo As New CALNENIX.API.Core.ListPropertyInfo()
    With awardProgramInfo
      .Name = "AwardProgram"
      .Type = GetType(CALNENIX.API.AwardInfo.IAwardProgram)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "Award Program"
      .Description = "This list property displays the details for an award program."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardPrograms)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, (ValuePropogationFlags.Copy)))
      .Relationship.RelationshipType = RelationshipTypeEnum.IsChildOf
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(awardProgramInfo)

    ' AwardNominee uses the same three pairs as AwardProgram plus AwardNomineeId, all marked Copy,
    ' and allows zero or one related nominee.
    Dim awardNomineeInfo As New CALNENIX.API.Core.ListPropertyInfo()
    With awardNomineeInfo
      .Name = "AwardNominee"
      .Type = GetType(CALNENIX.API.AwardInfo.IAwardNominee)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "Award Nominee"
      .Description = "This list property displays the details for an award nominee."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominees)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, (ValuePropogationFlags.Copy)))
      .Relationship.RelationshipType = RelationshipTypeEnum.IsChildOf
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(awardNomineeInfo)

    ' AwardNomineeNomination follows the AwardNominee pattern but matches on
    ' AwardNomineeNominationId instead of AwardNomineeId.
    Dim awardNomineeNominationInfo As New CALNENIX.API.Core.ListPropertyInfo()
    With awardNomineeNominationInfo
      .Name = "AwardNomineeNomination"
      .Type = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNomination)
      .PropertyType = PropertyTypeEnum.List
      .Caption = "Award Nominee Nomination"
      .Description = "This list property displays the details for an award nominee nomination."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominations)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, (ValuePropogationFlags.Copy)))
      .Relationship.Add(New RelationshipPair("AwardNomineeNominationId", "AwardNomineeNominationId", True, (ValuePropogationFlags.Copy)))
      .Relationship.RelationshipType = RelationshipTypeEnum.IsChildOf
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(awardNomineeNominationInfo)

    ' From here on the value properties have no ColumnName, so unlike those above they are not
    ' mapped to a table column; their descriptions call them transient.
    Dim documentDescriptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With documentDescriptionInfo
      .Name = "DocumentDescription"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Description"
      .Description = "This transient property returns description for an attachment."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(documentDescriptionInfo)

    ' IsFileUploadRequired defaults to False, the same default as FileUploadedFromWebFlag.
    Dim isFileUploadRequiredInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo()
    With isFileUploadRequiredInfo
      .Name = "IsFileUploadRequired"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Is File Upload Required"
      .Description = "This transient property allows setting Is File Upload Required."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .DefaultValue = False
    End With
    ISch.Add(isFileUploadRequiredInfo)

    Dim fullFilePathInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With fullFilePathInfo
      .Name = "FullFilePath"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Full File Path"
      .Description = "This transient property contains the complete file path."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(fullFilePathInfo)

    Dim webDocumentTypeInfo As New CALNENIX.API.Core.StringValuePropertyInfo()
    With webDocumentTypeInfo
      .Name = "WebDocumentType"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "WebDocumentType"
      .Description = "This property adds the required attribute to Document Type"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
    End With
    ISch.Add(webDocumentTypeInfo)

    ' Registers the finished schema; only properties added to ISch before this line are part of
    ' it.
    Me.Schemas.Add(ISch)
  End Sub

  ''' <summary>
  ''' Resolves the concrete item type and, if it or a base type declares a public shared
  ''' PropertyDescriptors method, invokes that; otherwise it falls back to
  ''' TypeDescriptor.GetProperties on the type. FlattenHierarchy is what lets a shared method
  ''' inherited from a base class be found.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim ObjType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocument))
    Dim PdcMethod As System.Reflection.MethodInfo = ObjType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If PdcMethod Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(ObjType)
    Else
      ' Invoke passes no instance because the method is shared and no arguments, so the method
      ' found must take no parameters; its result is cast to PropertyDescriptorCollection.
      Return CType(PdcMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function
End Class

End Namespace
