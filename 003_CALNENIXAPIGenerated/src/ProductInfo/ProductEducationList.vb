' Defines a bindable, serializable collection of IProductEducation items and the schema that maps
' each item to the PRODUCT_EDUCATION table. InitializeClass records the list and item interfaces
' and resolves their concrete types through App.GetAPITypeForInterface. InitializeSchema then
' reads the list interface's full name to build a single Schema and adds it to Schemas. That
' schema holds column-backed value properties, code lookups, related lists and transient
' properties with no column. Fill(ProductId) narrows loading to one product by rewriting the
' shared Filter before calling the base Fill, and the typed Item, Add, AddNew, CreateNew and
' Remove members cast between IProductEducation and IBusinessObject around the base collection
' calls.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace ProductInfo
''' <summary>
''' The attributes mark the class as serializable and as bindable as a list for component-model data
''' binding; the serialization constructor below pairs with Serializable by handing
''' SerializationInfo and StreamingContext to the base.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Description("A collection of ProductEducation objects.")> _
<System.ComponentModel.Bindable(True)> _
Public Class ProductEducationList
    Inherits BusinessObjectCollection
    Implements IProductEducationList

#Region " Constructors "

    ''' <summary>
    ''' Adds no setup of its own beyond the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base; the schema
    ''' below declares matching OrganizationId and OrganizationUnitId properties, each required with
    ''' a maximum length of 8.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list belongs to another business object; Name goes to the base, and
    ''' InitializeClass replaces it with the default only when it arrives empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern; it forwards info and context
    ''' unchanged to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity fields the rest of the class relies on. InitializeSchema names its schema
    ''' from _ListInterface.FullName. The concrete list and item types are looked up through
    ''' App.GetAPITypeForInterface rather than named here, so that interface-to-type mapping decides
    ''' which classes back this list.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A caller-supplied name, such as one passed to the (Name, ParentObject) constructor, is
        ' kept; only a zero-length name falls back to the class name. CALNENIXNamespace on the
        ' next line, by contrast, is assigned on every call.
        If Me.Name.Length = 0 Then Me.Name = "ProductEducationList"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
        Me._ListInterface = GetType(IProductEducationList)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IProductEducation)
        ' The item interface and type are resolved the same way as the list pair;
        ' PropertyDescriptors below repeats the IProductEducation lookup on its own.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region
    ''' <summary>
    ''' Typed indexer over the base Items. An index outside 0 to Items.Count - 1 yields Nothing
    ''' instead of an exception: with three items, indexes 0, 1 and 2 return elements, while -1 and
    ''' 3 both return Nothing, so callers must check the result.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IProductEducation Implements IProductEducationList.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IProductEducation)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the education entries of one product. Filter.Reset clears criteria left from an
    ''' earlier call, so two successive Fill(ProductId) calls do not combine their conditions. The
    ''' only criterion is then the ProductId key from the schema, passed as text (1234 becomes
    ''' "1234"), and the parameterless Fill runs with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements CALNENIX.API.ProductInfo.IProductEducationList.Fill
        Me.Filter.Reset()
        Me.Filter.Add("ProductId", CStr(ProductId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base after widening to IBusinessObject and returns Count - 1, the last
    ''' index after the add; starting from two items the return value is 2. That number is the new
    ''' item's position only when the base Add places it at the end.
    ''' </summary>
    Public Function Add(ByVal Item As IProductEducation) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Delegates creation to the base AddNew and casts the result to IProductEducation. The cast
    ''' requires the base to return an object implementing that interface, such as an instance of
    ''' the _ItemType resolved in InitializeClass.
    ''' </summary>
    Public Overloads Function AddNew() As IProductEducation Implements CALNENIX.API.ProductInfo.IProductEducationList.AddNew
        Return CType(MyBase.AddNew(), IProductEducation)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag on it before returning, a step
    ''' that AddNew in this class leaves to the base.
    ''' </summary>
    Public Overloads Function CreateNew() As IProductEducation
        Dim BO As IBusinessObject = MyBase.BaseCreateNew()
        BO.IsNewObjectFlag = True
        Return CType(BO, IProductEducation)
    End Function

    ''' <summary>
    ''' Narrows the argument to IBusinessObject so the base Remove overload taking that type is
    ''' chosen.
    ''' </summary>
    Public Sub Remove(ByVal Item As IProductEducation)
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
    ''' <summary>
    ''' Builds the one schema this list registers. It reads _ListInterface, so InitializeClass must
    ''' have run first. Properties are added in the order shown: column-backed value properties
    ''' first, then code lookups, then related lists, and finally transient properties that set no
    ''' ColumnName.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim sch As CALNENIX.API.Core.ISchema = New Schema
        sch.Name = Me._ListInterface.FullName
        sch.ItemCaption = "Product Education"
        ' TableName and the Table object type tie every ColumnName below to PRODUCT_EDUCATION;
        ' ItemCaption is the display name for a single item.
        sch.TableName = "PRODUCT_EDUCATION"
        sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' ppi is reused for each value property. Each block casts it to the concrete info type to
        ' set type-specific limits such as MinValue or MaxLength before passing it to sch.Add.
        Dim ppi As CALNENIX.API.Core.IValuePropertyInfo

        ppi = New LongValuePropertyInfo
        With CType(ppi, LongValuePropertyInfo)
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' ProductId is the only property given a KeyPosition. It is also the column
            ' Fill(ProductId) filters on and the source field of the ProductId pair in the
            ' EducationCEs and Product relationships.
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines is the largest twelve-digit value and sits well inside the Int64 range
            ' declared by Type.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "NUMERIC_ID"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Organization and org unit share the same required, eight-character string limits,
            ' and both take part in the Exam and Course relationships below.
            .MaxLength = 8
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "SponsorMasterCustomer"
            .ColumnName = "SPONSOR_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sponsor ID"
            .Description = "This value property displays the sponsor's customer ID."
            .IsValueType = True
            ' The sponsor ID length is read from App.ApplicationRuntimeParameters.CustomerIDLength
            ' while the schema is built, so it follows the runtime setting rather than a constant.
            ' The co-sponsor and proctor IDs use the same length, upper-case rule and left '0'
            ' padding. Unlike the organization fields, none of these three is marked required.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Upper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        sch.Add(ppi)

        ppi = New IntegerValuePropertyInfo
        With CType(ppi, IntegerValuePropertyInfo)
            .Name = "SponsorSubCustomer"
            .ColumnName = "SPONSOR_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub ID"
            .Description = "This value property displays the sponsor's subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            ' Sub-customer numbers are limited to 0 through 999. Each sponsor, co-sponsor and
            ' proctor master/sub pair maps onto MasterCustomerId and SubCustomerId in the customer
            ' relationships below.
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "JointSponsorMasterCustomer"
            .ColumnName = "JOINT_SPONSOR_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Co-Sponsor ID"
            .Description = "This value property displays the co-sponsor's customer ID."
            .IsValueType = True
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Upper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        sch.Add(ppi)

        ppi = New IntegerValuePropertyInfo
        With CType(ppi, IntegerValuePropertyInfo)
            .Name = "JointSponsorSubCustomer"
            .ColumnName = "JOINT_SPONSOR_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub ID"
            .Description = "This value property displays the co-sponsor's subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        sch.Add(ppi)

        ppi = New DateValuePropertyInfo
        With CType(ppi, DateValuePropertyInfo)
            .Name = "ValidUntilDate"
            .ColumnName = "VALID_UNTIL_DATE"
            ' The valid-until date sets no range, default or IsRequired, so an item may carry no
            ' date here.
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Valid Thru"
            .Description = "This value property displays the date the product will no longer be valid."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sch.Add(ppi)

        ppi = New BooleanValuePropertyInfo
        With CType(ppi, BooleanValuePropertyInfo)
            .Name = "GenerateExamIdFlag"
            .ColumnName = "GENERATE_EXAM_ID_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Generate Exam ID"
            .Description = "This value property allows for the setting of the Generate Exam ID flag."
            .IsValueType = True
            ' The two generation flags default to False and use the YES_NO type reference, unlike
            ' the transient flags at the end, which set no column or TypeRef.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sch.Add(ppi)

        ppi = New BooleanValuePropertyInfo
        With CType(ppi, BooleanValuePropertyInfo)
            .Name = "GeneratePasswordFlag"
            .ColumnName = "GENERATE_PASSWORD_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Generate Password"
            .Description = "This value property allows for the setting of the Generate Password flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "ProctorMasterCustomer"
            .ColumnName = "PROCTOR_MAST_CUST"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Proctor ID"
            .Description = "This value property displays the proctor's customer ID."
            .IsValueType = True
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CapitalizationRuleEnum.Upper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        sch.Add(ppi)

        ppi = New IntegerValuePropertyInfo
        With CType(ppi, IntegerValuePropertyInfo)
            .Name = "ProctorSubCustomer"
            .ColumnName = "PROCTOR_SUB_CUST"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Sub ID"
            .Description = "This value property displays the proctor's subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required while ChangedBy below is not; both are upper-cased and capped at
            ' 20 characters under the USER_ID type reference.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        sch.Add(ppi)

        ppi = New DateValuePropertyInfo
        With CType(ppi, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        sch.Add(ppi)

        ppi = New DateValuePropertyInfo
        With CType(ppi, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        sch.Add(ppi)

        ppi = New LongValuePropertyInfo
        With CType(ppi, LongValuePropertyInfo)
            ' ConcurrencyId uses the same 0 to twelve-nines range as ProductId but has no
            ' KeyPosition and is not required.
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "ProgramId"
            .ColumnName = "PROGRAM_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Program"
            .Description = "This value property displays the program ID."
            .IsValueType = True
            ' ProgramId and ExamCode are capped at 24 characters. CourseCode below shares their
            ' CODE_CODE type reference and upper-casing but sets no MaxLength.
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "ExamCode"
            .ColumnName = "EXAM_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Exam"
            .Description = "This value property displays the exam code."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "CourseCode"
            .ColumnName = "COURSE_CODE"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Course Code"
            .Description = "This value property displays the course code."
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.Upper
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CODE_CODE"
        End With
        sch.Add(ppi)

        ' Each code property holds an AppCode and carries two CodeParameter entries, Subsystem
        ' "TRN" and a Type name, which select the code set the value belongs to. Only the Type
        ' differs among the five code properties.
        Dim apci As CALNENIX.API.Core.CodePropertyInfo

        apci = New CodePropertyInfo
        With CType(apci, CodePropertyInfo)
            .Name = "ActivityTypeCode"
            .ColumnName = "ACTIVITY_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Activity Type"
            .Description = "This code property displays the Activity Type code."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New CodeParameter("Type", "ACTIVITY_TYPE", False))
        End With
        sch.Add(apci)

        apci = New CodePropertyInfo
        With CType(apci, CodePropertyInfo)
            .Name = "ContentTypeCode"
            .ColumnName = "CONTENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Content Type"
            .Description = "This code property displays the Content Type code."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New CodeParameter("Type", "CONTENT_TYPE", False))
        End With
        sch.Add(apci)

        apci = New CodePropertyInfo
        With CType(apci, CodePropertyInfo)
            .Name = "PassingGradeCode"
            .ColumnName = "PASSING_GRADE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Passing Grade"
            .Description = "This code property displays the Passing Grade code."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            ' The passing grade uses the Type name GRADE, which does not follow the property name
            ' as the other four code properties do.
            .Parameters.Add(New CodeParameter("Type", "GRADE", False))
        End With
        sch.Add(apci)

        apci = New CodePropertyInfo
        With CType(apci, CodePropertyInfo)
            .Name = "ExamTypeCode"
            .ColumnName = "EXAM_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Exam Type"
            .Description = "This code property displays the Exam Type Code."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New CodeParameter("Type", "EXAM_TYPE", False))
        End With
        sch.Add(apci)

        apci = New CodePropertyInfo
        With CType(apci, CodePropertyInfo)
            .Name = "TranscriptLinkMethodCode"
            .ColumnName = "TRN_LINK_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Transcript Link"
            .Description = "This code property displays the Transcript Link Method code."
            .AccessModifier = AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
            .Parameters.Add(New CodeParameter("Type", "TRN_LINK_METHOD", False))
        End With
        sch.Add(apci)

        ' Each list property describes a related collection. TargetCollectionInterface names the
        ' collection interface, and every RelationshipPair maps a property of this item (first
        ' argument) to a property of the target (second argument), flagged as a foreign key.
        Dim alpi As CALNENIX.API.Core.IListPropertyInfo

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "EducationCEs"
            .Type = GetType(IProductEducationCEs)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "EducationCEs"
            .Description = "This list property displays the education CEs."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IProductEducationCEs)
            .Relationship.MinOccurs = 0
            ' EducationCEs is the only Child relationship, and its MinOccurs and MaxOccurs are
            ' both 0, whereas every Associative relationship below uses MinOccurs 0 and MaxOccurs
            ' 1.
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Child
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "Product"
            .Type = GetType(IProduct)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Product"
            .Description = "This list property displays the educational product."
            .IsValueType = False
            ' Type is the single-item interface IProduct while the target is the IProducts
            ' collection; every associative list here uses the same item/collection split.
            .Relationship.TargetCollectionInterface = GetType(IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "Exam"
            .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Exam"
            .Description = "This list property displays the exam."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The exam is matched on three fields together: organization, org unit and exam code.
            ' Course below uses the same three-field shape with CourseCode in place of ExamCode.
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("ExamCode", "ExamCode", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "JointSponsorCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Joint Sponsor Customer"
            .Description = "This list property displays the co-sponsor customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Customer links pair the local master and sub IDs with MasterCustomerId and
            ' SubCustomerId. The co-sponsor, proctor and sponsor lists differ only in which local
            ' pair they use.
            .Relationship.Add(New RelationshipPair("JointSponsorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("JointSponsorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "ProctorCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Proctor Customer"
            .Description = "This list property displays the proctor customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProctorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("ProctorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "SponsorCustomer"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Sponsor Customer"
            .Description = "This list property displays the sponsor customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("SponsorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("SponsorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "Program"
            .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Program"
            .Description = "This list property displays the program."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The program is matched on ProgramId alone, while Exam and Course also pair the
            ' organization and org unit.
            .Relationship.Add(New RelationshipPair("ProgramId", "ProgramId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        alpi = New ListPropertyInfo
        With CType(alpi, ListPropertyInfo)
            .Name = "Course"
            .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourse)
            .PropertyType = PropertyTypeEnum.ListType
            .Caption = "Course"
            .Description = "This list property displays the course."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourses)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ForeignKey))
            .Relationship.Add(New RelationshipPair("CourseCode", "CourseCode", True, ValuePropogationFlags.ForeignKey))
            .Relationship.RelationshipType = RelationshipTypeEnum.Associative
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(alpi)

        ' bvpi is a separate variable of the concrete BooleanValuePropertyInfo type for the
        ' transient flags; none of these sets ColumnName or TypeRef.
        Dim bvpi As CALNENIX.API.Core.BooleanValuePropertyInfo

        bvpi = New BooleanValuePropertyInfo
        With CType(bvpi, BooleanValuePropertyInfo)
            .Name = "IsProgramIdValidated"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Is Program Id Validated"
            .Description = "If the transient property is true, the API will ignore validating this ID, since the ID could have been set using a search screen from theUI."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            ' Both program flags start False, while IsExamValid and IsCourseValid below start
            ' True. A new item therefore reports exam and course as valid, but the program ID as
            ' neither validated nor valid, until those values are set.
            .DefaultValue = False
        End With
        sch.Add(bvpi)

        bvpi = New BooleanValuePropertyInfo
        With CType(bvpi, BooleanValuePropertyInfo)
            .Name = "IsProgramIdValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Is Program Id Valid"
            .Description = "This transient property is true if the program ID is valid."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = False
        End With
        sch.Add(bvpi)

        bvpi = New BooleanValuePropertyInfo
        With CType(bvpi, BooleanValuePropertyInfo)
            .Name = "IsExamValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Is Exam Valid"
            .Description = "This transient property is true if the exam is valid."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = True
        End With
        sch.Add(bvpi)

        bvpi = New BooleanValuePropertyInfo
        With CType(bvpi, BooleanValuePropertyInfo)
            .Name = "IsCourseValid"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Is Course Valid"
            .Description = "This transient property is true if the course is valid."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = True
        End With
        sch.Add(bvpi)

        ' The last two properties are strings with no ColumnName, MaxLength or Capitalization;
        ' they reuse ppi after the boolean block.
        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "ProductDescription"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Description"
            .Description = "This transient property gives a description of the product."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(ppi)

        ppi = New StringValuePropertyInfo
        With CType(ppi, StringValuePropertyInfo)
            .Name = "MeetingProductLocationCity"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "City"
            .Description = "This transient property displays the meeting location for this educational product."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With
        sch.Add(ppi)

        ' The schema joins Schemas only after every property has been added, so this method never
        ' registers a partly built schema.
        Me.Schemas.Add(sch)
    End Sub
    ''' <summary>
    ''' Returns descriptors for the item type without needing an instance. It resolves the concrete
    ''' IProductEducation type through App.GetAPITypeForInterface and looks for a public static
    ''' PropertyDescriptors method on it. FlattenHierarchy lets a shared method declared on a base
    ''' class be found as well.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim APIType As System.Type
        Dim objParams() As Object = Nothing
        Dim meth As System.Reflection.MethodInfo

        APIType = App.GetAPITypeForInterface(GetType(IProductEducation))
        ' If more than one public static overload named PropertyDescriptors were visible on the
        ' type, GetMethod would throw AmbiguousMatchException instead of returning Nothing.
        meth = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' With no such method, the standard TypeDescriptor.GetProperties of the resolved type is
        ' returned. Otherwise the method is invoked with a Nothing target, as a shared method
        ' requires, and with objParams left as Nothing for an empty argument list; its result is
        ' cast to PropertyDescriptorCollection.
        If meth Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            Return CType(meth.Invoke(Nothing, objParams), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
