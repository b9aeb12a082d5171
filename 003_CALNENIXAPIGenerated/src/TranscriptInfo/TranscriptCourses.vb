' Gives typed access to a list of transcript course records kept in the TRN_COURSE table, built on
' the generic BusinessObjectCollection. InitializeClass sets the collection's name and resolves
' its list and item types through [Global].App. InitializeSchema then describes every column, code
' lookup and child list for the base class. The course key is the three properties OrganizationId,
' OrganizationUnitId and CourseCode, and the same three names drive the Fill filter and every
' child-list relationship, so they must change together. The typed Item, Add, AddNew, CreateNew
' and Remove members cast between ITranscriptCourse and IBusinessObject and leave the real work to
' the base.
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo


Namespace TranscriptInfo

  ''' <summary>
  ''' Serializable lets instances go through .NET runtime serialization, together with the
  ''' SerializationInfo constructor below. ListBindable and Bindable mark the collection for data
  ''' binding, and Description supplies the text that designers show.
  ''' </summary>
  <System.Serializable()>
  <System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
  <ComponentModel.Description("A collection of TranscriptCourse objects.")>
  Public Class TranscriptCourses
    Inherits BusinessObjectCollection
    Implements ITranscriptCourses

#Region "Constructors"

    ''' <summary>
    ''' Each constructor forwards straight to the matching base constructor and adds nothing of its
    ''' own; this one takes no arguments.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The organization and org unit passed here correspond by name to the OrganizationId and
    ''' OrganizationUnitId key properties declared in InitializeSchema; the base decides how they
    ''' are used.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Takes a Name and a ParentObject for the base; if the base stores the name before
    ''' InitializeClass runs, it is kept, since InitializeClass only assigns a default when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor with the standard SerializationInfo and
    ''' StreamingContext signature; the runtime looks for this shape when rebuilding an
    ''' ISerializable object, so it is needed even though nothing in this file calls it.
    ''' </summary>
    Public Sub New(ByVal info As	Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Sets the collection's identity: its default name, its namespace value and the list and item
    ''' types. InitializeSchema reads _ListInterface.FullName, so this method has to run before the
    ''' schema is built, or that read fails on a null type.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Any name that is already set is kept; only an empty Name gets the default
      ' "TranscriptCourses".
      If Name.Length = 0 Then Name = "TranscriptCourses"
      CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
      _ListInterface = GetType(ITranscriptCourses)
      ' The concrete types are looked up from the interfaces at run time, so they are whatever
      ' classes [Global].App maps to ITranscriptCourses and ITranscriptCourse, not types fixed in
      ' this file.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ITranscriptCourse)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' This typed indexer reads the base list and casts the stored object to ITranscriptCourse.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As ITranscriptCourse Implements   ITranscriptCourses.Item
      Get
        ' Out-of-range indexes give Nothing instead of an exception, so callers must check the
        ' result. With three items, indexes 0 to 2 return items while -1 and 3 both return
        ' Nothing. The And evaluates both comparisons, which does no harm because neither has side
        ' effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ITranscriptCourse)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the courses that match one organization, org unit and course code, the three
    ''' properties given KeyPosition 1 to 3 in InitializeSchema. It is Overridable, so a derived
    ''' collection can replace the loading step.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, CourseCode As String) Implements ITranscriptCourses.Fill
      ' The reset clears any criteria left from an earlier call before the three new ones are
      ' added.
      Filter.Reset()
      ' The filter keys match the property Name values in InitializeSchema, not the ColumnName
      ' values such as ORG_ID. Renaming a property there means changing these strings as well.
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("CourseCode", CourseCode)
      ' Hands off to the parameterless Fill, which runs with only the three criteria now in
      ' Filter.
      Fill()
    End Sub
 

    ''' <summary>
    ''' Adds an existing course; the cast matches the parameter type of the base Add.
    ''' </summary>
    Public Overloads Function Add(Item As ITranscriptCourse) As Integer Implements ITranscriptCourses.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Reports Count - 1 as the new item's position. For example, adding to a list of four items
      ' makes Count 5 and returns 4, which is the item's index when the base appends at the end.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Delegates to the base AddNew and only casts its result to ITranscriptCourse.
    ''' </summary>
    Public Overloads Function AddNew() As ITranscriptCourse Implements ITranscriptCourses.AddNew
      Return CType(MyBase.AddNew(), ITranscriptCourse)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this builds the item through BaseCreateNew and sets IsNewObjectFlag on it
    ''' before returning it as ITranscriptCourse.
    ''' </summary>
    Public Overloads Function CreateNew() As ITranscriptCourse Implements ITranscriptCourses.CreateNew
      Dim oItem As IBusinessObject = BaseCreateNew()
      oItem.IsNewObjectFlag = True
      Return CType(oItem, ITranscriptCourse)
    End Function

    ''' <summary>
    ''' Removes a course; the cast matches the IBusinessObject parameter of the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(Item As ITranscriptCourse) Implements ITranscriptCourses.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

    ''' <summary>
    ''' Builds this collection's one schema: its name, item caption, table and every property, and
    ''' then registers it in Schemas. Property Name values are the names used in the rest of the
    ''' file, such as the Fill filter keys and the relationship pairs. ColumnName values are the
    ''' TRN_COURSE column names.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Transcript Course"
      ' Rows come from TRN_COURSE, and the schema marks it as a table rather than another kind of
      ' database object.
      oSchema.TableName = "TRN_COURSE"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim oListPropertyInfo As ListPropertyInfo
      Dim oStringValuePropertyInfo As StringValuePropertyInfo
      Dim oDateValuePropertyInfo As DateValuePropertyInfo
      Dim oLongValuePropertyInfo As LongValuePropertyInfo
      Dim oCodePropertyInfo As CodePropertyInfo
      Dim oBooleanValuePropertyInfo As BooleanValuePropertyInfo

      With oSchema
        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Organization"
          .Description = "This value property displays the organization ID."
          .IsValueType = True
          .IsRequired = True
          ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and CourseCode form the
          ' ordered three-part key; no other property sets a KeyPosition.
          .KeyPosition = 1
          ' Both organization values allow 8 characters. The other string limits are 50 for
          ' Description, 20 for the two user fields and 24 for CourseCode.
          .MaxLength = 8
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Org Unit"
          .Description = "This value property displays the Org Unit ID."
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 2
          .MaxLength = 8
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "Description"
          .ColumnName = "DESCRIPTION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Description"
          .Description = "This value property displays the description."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 50
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "MEDIUM_DESCRIPTION"
          ' Among the scalar properties, only Description, CertifiedFlag, ExpirationDate,
          ' CourseCode, CourseTypeCode and StatusCode are offered for advanced search.
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Added by"
          .Description = "This value property displays the name of the person who added the record."
          .IsValueType = True
          ' AddedBy is marked required, while the matching ChangedBy property further down is not.
          .IsRequired = True
          .MaxLength = 20
          ' Uppercase capitalization is set on AddedBy, ChangedBy and CourseCode only.
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "USER_ID"
        End With
        .Add(oStringValuePropertyInfo)

        oDateValuePropertyInfo = New DateValuePropertyInfo
        With oDateValuePropertyInfo
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Added on"
          .Description = "This value property displays the date the record was added."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "datetime"
        End With
        .Add(oDateValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Modified by"
          .Description = "This value property displays the name of the person who last modified the record."
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "USER_ID"
        End With
        .Add(oStringValuePropertyInfo)

        oDateValuePropertyInfo = New DateValuePropertyInfo
        With oDateValuePropertyInfo
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Modified on"
          .Description = "This value property displays the date the record was last modified."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "datetime"
        End With
        .Add(oDateValuePropertyInfo)

        oLongValuePropertyInfo = New LongValuePropertyInfo
        With oLongValuePropertyInfo
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Concurrency ID"
          .Description = "This value property displays the concurrency ID."
          .IsValueType = True
          .MinValue = 0
          ' ConcurrencyId is limited to the range 0 to 999999999999, which is twelve nines.
          .MaxValue = 999999999999
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(oLongValuePropertyInfo)

        oBooleanValuePropertyInfo = New BooleanValuePropertyInfo
        With oBooleanValuePropertyInfo
          .Name = "CertifiedFlag"
          .ColumnName = "CERTIFIED_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Certified"
          .Description = "This value property allows for the setting of the Certified flag."
          .IsValueType = True
          ' CertifiedFlag starts as False and uses the YES_NO type reference instead of a plain
          ' SQL type.
          .DefaultValue = False
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "YES_NO"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oBooleanValuePropertyInfo)

        oDateValuePropertyInfo = New DateValuePropertyInfo
        With oDateValuePropertyInfo
          .Name = "ExpirationDate"
          .ColumnName = "EXPIRATION_DATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Expiration Date"
          .Description = "This value property displays the expiration date."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "datetime"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oDateValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
          .Name = "CourseCode"
          .ColumnName = "COURSE_CODE"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Course Code"
          .Description = "This value property displays the course code."
          .IsValueType = True
          .IsRequired = True
          ' CourseCode is required and read-only on update: as the third key part, it can be given
          ' when a course is created but cannot be changed afterwards.
          .IsReadOnly.OnUpdate = True
          .KeyPosition = 3
          .MaxLength = 24
          .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          .TypeRef = "CODE_CODE"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(oStringValuePropertyInfo)

        ' Code properties hold an AppCode instead of plain text. CourseTypeCode is required, and
        ' its code is qualified by the Subsystem parameter TRN and the Type parameter COURSE_TYPE.
        oCodePropertyInfo = New CodePropertyInfo
        With oCodePropertyInfo
          .Name = "CourseTypeCode"
          .ColumnName = "COURSE_TYPE_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Course Type"
          .Description = "This code property displays the Course Type code."
          .IsRequired = True
          .IsAvailableforAdvancedSearch = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          With .Parameters
            .Add(New CodeParameter("Subsystem", "TRN", False))
            .Add(New CodeParameter("Type", "COURSE_TYPE", False))
          End With
        End With
        .Add(oCodePropertyInfo)

        oCodePropertyInfo = New CodePropertyInfo
        With oCodePropertyInfo
          ' StatusCode uses the same TRN subsystem with the Type COURSE_STATUS and, unlike
          ' CourseTypeCode, is not marked required.
          .Name = "StatusCode"
          .ColumnName = "STATUS_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
          .Type = GetType(AppCode)
          .Caption = "Course Status"
          .Description = "This code property displays the Status code."
          .IsAvailableforAdvancedSearch = True
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
          With .Parameters
            .Add(New CodeParameter("Subsystem", "TRN", False))
            .Add(New CodeParameter("Type", "COURSE_STATUS", False))
          End With
        End With
        .Add(oCodePropertyInfo)

        ' Each list property from here on describes a child collection tied to a course. None has
        ' a ColumnName, since none is a column of TRN_COURSE.
        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "TranscriptProgramInfo"
          .Type = GetType(ITranscriptPrograms)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Transcript Program Info"
          .Description = "This list property displays the transcript program information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(ITranscriptPrograms)
            .MinOccurs = 0
            .MaxOccurs = 0
            ' Each RelationshipPair links a course property to the property of the same name in
            ' the target list and carries the ToList propagation flag. The three pairs repeat the
            ' key, so a change to the key means changing every list below.
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            ' Every list relationship in this schema is Aggregation except ProductInfo.
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "ProductEducationInfo"
          .Type = GetType(CALNENIX.API.ProductInfo.IProductEducationList)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "ProductEducationInfo"
          .Description = "This list property displays the education information of associated products for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductEducationList)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "CertificationRequirementDetailInfo"
          .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Certification Requirement Detail Info"
          .Description = "This list property displays certification requirement details information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "CertificationCustomerRequirementDetailInfo"
          .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Certification Customer Requirement Detail Info"
          .Description = "This list property displays certification customer requirement details information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "OrderDetailInfo"
          .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Order Detail Info"
          .Description = "This list property represents order detail information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "ProductInfo"
          .Type = GetType(CALNENIX.API.ProductInfo.IProducts)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Product Info"
          .Description = "This list property displays the associated product information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            ' ProductInfo is the only list tied to the course as an Association rather than an
            ' Aggregation.
            .RelationshipType = Enumerations.RelationshipTypeEnum.Association
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "TranscriptCustomerTranscriptInfo"
          .Type = GetType(ITranscriptCustomerTranscripts)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "Transcript Customer Transcript Info"
          .Description = "This list property displays the transcript customers transcript information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(ITranscriptCustomerTranscripts)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

        oListPropertyInfo = New ListPropertyInfo
        With oListPropertyInfo
          .Name = "TranscriptCourseCEs"
          .Type = GetType(ITranscriptCourseCEs)
          .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
          .Caption = "TranscriptCourseCEs"
          .Description = "This list property displays the CE credits information for the course."
          .IsValueType = False
          With .Relationship
            .TargetCollectionInterface = GetType(ITranscriptCourseCEs)
            .MinOccurs = 0
            .MaxOccurs = 0
            .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ToList))
            .Add(New RelationshipPair("CourseCode", "CourseCode", True, Enumerations.ValuePropogationFlags.ToList))
            .RelationshipType = Enumerations.RelationshipTypeEnum.Aggregation
          End With
          .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        .Add(oListPropertyInfo)

      End With
      ' The schema is added to Schemas only after all of its properties have been attached.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' This shared helper returns property descriptors for the item type, not for the collection,
    ''' and needs no instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(ITranscriptCourse))
      ' FlattenHierarchy lets the lookup also find a public Shared PropertyDescriptors method
      ' declared on a base class of the item type.
      Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, the code falls back to the standard TypeDescriptor
      ' properties of that type.
      If m Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' Invoke passes Nothing as the target because the method is Shared, and it passes no
        ' arguments, so the method it finds must take none; the result is cast to a
        ' PropertyDescriptorCollection.
        Return CType(m.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class
End Namespace
