' Defines the typed collection of transcript program items and, above all, the metadata schema
' that maps each item property onto a TRN_PROGRAM column, a code lookup, a related list or a
' transient value. InitializeClass must set the list and item interfaces before InitializeSchema
' runs, because the schema takes its name from the list interface. The concrete list and item
' classes are not named here; they are resolved at runtime from those interfaces. The schema
' declares a three-part key of organization, organization unit and program ID, and the key-based
' Fill overload filters on exactly those three values before calling the inherited parameterless
' Fill. The add, remove and index members narrow the base collection's untyped items to the
' transcript program interface.
Option Strict On
Option Explicit On
Imports System
Imports System.Collections.Generic
Imports System.Runtime
Imports System.Runtime.Serialization
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace TranscriptInfo

    ''' <summary>
    ''' Serializable requires every field held by this class and its base to be serializable as
    ''' well. ListBindable and Bindable are standard ComponentModel hints that tell designers and
    ''' data-binding tools the collection may be bound as a list.
    ''' </summary>
    <Serializable()> _
    <ListBindable(True), Bindable(True), Description("A collection of TranscriptProgram objects.")> _
    Public Class TranscriptPrograms

        Inherits BusinessObjectCollection
        Implements CALNENIX.API.TranscriptInfo.ITranscriptPrograms

#Region "CONSTRUCTORS --------------------------------------------------------------------------------------- "

        ' ---------------------------------------------------------------------------------------------
        ' CTOR: Default constructor.
        ' ---------------------------------------------------------------------------------------------
        Public Sub New()
            ' Constructors are not inherited in Visual Basic, so each base constructor that
            ' callers need must be re-declared here. This one leaves the name empty, so the
            ' default name from InitializeClass applies.
            MyBase.New()
        End Sub

        ' ---------------------------------------------------------------------------------------------
        ' CTOR: Constructor used in situations in which collection is being created with parent info.
        ' ---------------------------------------------------------------------------------------------
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ' ---------------------------------------------------------------------------------------------
        ' CTOR: Constructor used in situations in which collection is being created as subordinate of 
        ' a parent (aggregate) object.
        ' ---------------------------------------------------------------------------------------------
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' A name passed here survives InitializeClass, which assigns the default name only
            ' while Name is still empty. This lets a parent give this child collection its own
            ' name.
            MyBase.New(Name, ParentObject)
        End Sub

        ' ---------------------------------------------------------------------------------------------
        ' CTOR: Standard constructor for .NET remoting/serialization.
        ' ---------------------------------------------------------------------------------------------
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' .NET deserialization looks up this SerializationInfo and StreamingContext signature
            ' by reflection on ISerializable types. Because constructors are not inherited, this
            ' subclass must declare it itself if the base relies on that pattern.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "CLASS INITIALIZATION ------------------------------------------------------------------------------ "

        ' ===============================================================================================
        ' PROCEDURE: InitializeClass
        ' PURPOSE: Sets the object name, the namespace and the list and item types.
        ' ===============================================================================================
        Protected Overrides Sub InitializeClass()

            ' Keeps any name already supplied through the named-parent constructor; only an empty
            ' name is replaced by the default.
            If Me.Name.Length = 0 Then Name = "TranscriptPrograms"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo
            _ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
            ' The concrete list class is looked up from the interface assigned on the previous
            ' statement, so that assignment must come first. The item type is resolved by the same
            ' two-step pattern just below.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ' ===============================================================================================
        ' PROCEDURE: InitializeSchema
        ' PURPOSE: Defines the schema of the collection: its value, code and list properties.
        ' ===============================================================================================
#Region " INITIALIZE SCHEMA  ------------------------------------------------------------------------------ "
        ''' <summary>
        ''' Builds a single Schema describing one item: value properties mapped to columns, code
        ''' lookups, related lists, and transient values that have no column. It then registers that
        ''' schema with the collection. It reads _ListInterface, so it depends on InitializeClass
        ''' having run first; if that field were Nothing, reading FullName would throw before any
        ''' property is added. Properties are registered in the order of the s.Add calls.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' POPULATE VALUES FOR:
            '  - schema contextual information
            '  - schema properties
            Dim s As ISchema

            ' Instantiate Schema Object.
            s = New CALNENIX.API.Core.Schema()

            ' Naming the schema after the list interface's full name ties it to the interface
            ' rather than to whichever concrete list class was resolved. Swapping the
            ' implementation therefore leaves the schema name unchanged.
            s.Name = Me._ListInterface.FullName
            s.ItemCaption = "Transcript Program"
            ' Every column-mapped entry below belongs to this one table, and DatabaseObjectType
            ' marks it as a table rather than another kind of database object.
            s.TableName = "TRN_PROGRAM"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' These three variables are reused for many entries. Each block first assigns a fresh
            ' instance with New, which keeps one entry's settings independent of the entry
            ' configured before it.
            Dim pi As StringValuePropertyInfo
            Dim codepi As CodePropertyInfo
            Dim listpi As ListPropertyInfo

            pi = New StringValuePropertyInfo
            With pi
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 makes the organization the first part of the composite key. With
                ' OrganizationUnitId (2) and ProgramId (3), it forms the three values that the
                ' key-based Fill overload filters on.
                .KeyPosition = 1
                .MaxLength = 8
                ' Both organization fields share the ORG type reference, an eight-character limit
                ' and the uppercase capitalization rule.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            s.Add(pi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' This is the second key part. Every aggregation relationship further down pairs
                ' both organization values with same-named properties on the target collection.
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            s.Add(pi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "ProgramTitle"
                .ColumnName = "PROGRAM_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Program Title"
                .Description = "This value property displays the program's title."
                .IsValueType = True
                .IsRequired = True
                ' ProgramTitle is required and may hold up to 500 characters, far more than any
                ' other string entry here, and it sets no capitalization rule.
                .MaxLength = 500
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            s.Add(pi)


            Dim dtpi As DateValuePropertyInfo
            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Begin Date"
                .Description = "This value property displays the program's begin date."
                .IsValueType = True
                ' StartDate is the only required date. EndDate and ValidUntilDate may be left
                ' empty, and this schema declares no ordering rule between them and StartDate.
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)


            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "End Date"
                .Description = "This value property displays the program's end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)

            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "ValidUntilDate"
                .ColumnName = "VALID_UNTIL_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Valid thru"
                .Description = "This value property displays the expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)

            ' Long-valued entries are bounded with explicit MinValue and MaxValue, whereas the
            ' string entries are bounded by MaxLength.
            Dim longpi As LongValuePropertyInfo
            longpi = New LongValuePropertyInfo
            With longpi
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                ' ProductId is bounded from 0 through 999999999999, that is, at most twelve
                ' decimal digits, which fits in a Long; a negative product ID is outside the
                ' declared range.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(longpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .MaxLength = 4
                ' Subsystem is limited to four uppercase characters under the SUBSYSTEM_CODE type
                ' reference.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
                ' ParentProduct and ProductCode share the PRODUCT_CODE type reference, a
                ' 24-character limit and the advanced-search flag.
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)

            Dim blpi As BooleanValuePropertyInfo
            blpi = New BooleanValuePropertyInfo
            With blpi
                .Name = "ApprovedProgramFlag"
                .ColumnName = "APPROVED_PROGRAM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Approved Program"
                .Description = "This value property allows for the setting of the Approved Program flag."
                .IsValueType = True
                ' ApprovedProgramFlag is the only boolean here that defaults to True. The other
                ' stored flags default to False, and HasRequiredExams declares no default.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(blpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "RelatedProductDescription"
                .ColumnName = "RELATED_PRODUCT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Related Product"
                .Description = "This value property gives a description of a related product."
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "SponsorMasterCustomer"
                .ColumnName = "SPONSOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sponsor ID"
                .Description = "This value property displays the sponsor's customer ID."
                .IsValueType = True
                ' The sponsor ID length comes from a runtime parameter read once, when this schema
                ' is built. Later changes to that parameter do not alter this MaxLength. Option
                ' Strict requires CInt here, and CInt throws if the value cannot be converted to
                ' Integer.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Sponsor IDs are declared for left padding with the character 0 and an empty
                ' prefix. If the runtime length were 8, padding 123 by this rule would give
                ' 00000123. The co-sponsor and location IDs below use the same settings.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(pi)

            Dim intpi As IntegerValuePropertyInfo
            intpi = New IntegerValuePropertyInfo
            With intpi
                .Name = "SponsorSubCustomer"
                .ColumnName = "SPONSOR_SUB_CUST"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub ID"
                .Description = "This value property displays the sponsor's subcustomer ID."
                .IsValueType = True
                ' Sub-customer numbers are bounded from -999 through 999. The same range is
                ' repeated for the co-sponsor and location sub-customers, and each is paired with
                ' its master ID in a customer relationship further down.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(intpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "SponsorName"
                .ColumnName = "SPONSOR_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sponsor"
                .Description = "This value property displays the sponsor's name."
                .IsValueType = True
                ' The sponsor, co-sponsor and location names all allow 80 characters under the
                ' FULL_NAME type reference.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "JointSponsorMasterCustomer"
                .ColumnName = "JOINT_SPONSOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Co-Sponsor ID"
                .Description = "This value property displays the co-sponsor's customer ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(pi)

            intpi = New IntegerValuePropertyInfo
            With intpi
                .Name = "JointSponsorSubCustomer"
                .ColumnName = "JOINT_SPONSOR_SUB_CUST"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub ID"
                .Description = "This value property displays the co-sponsor's subcustomer ID."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(intpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "JointSponsorName"
                .ColumnName = "JOINT_SPONSOR_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Co-Sponsor"
                .Description = "This value property displays the co-sponsor's name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            s.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "LocationMasterCustomer"
                .ColumnName = "LOCATION_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sponsor Location"
                .Description = "This value property displays the Location customer ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(pi)

            intpi = New IntegerValuePropertyInfo
            With intpi
                .Name = "LocationSubCustomer"
                .ColumnName = "LOCATION_SUB_CUST"
                .Type = GetType(Int32)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Co-Sponsor Location"
                .Description = "This value property displays the Location subcustomer ID."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(intpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "LocationName"
                .ColumnName = "LOCATION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Program Location"
                .Description = "This value property displays the name of the Location."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            s.Add(pi)

            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "SubIssueDate"
                .ColumnName = "SUB_ISSUE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Issue Date"
                .Description = "This value property displays the subscription issue date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)

            longpi = New LongValuePropertyInfo
            With longpi
                .Name = "SubIssueSeq"
                .ColumnName = "SUB_ISSUE_SEQ"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Issue Sequence"
                .Description = "This value property displays the subscription issue sequence."
                .IsValueType = True
                ' Unlike ProductId and ConcurrencyId, SubIssueSeq accepts negative values,
                ' covering -999999999999 through 999999999999.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(longpi)


            blpi = New BooleanValuePropertyInfo
            With blpi
                .Name = "RecordCEOnPurchaseFlag"
                .ColumnName = "RECORD_CE_ON_PURCHASE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Record CE on Purchase"
                .Description = "This value property allows for the setting of the Record CE On Purchase flag."
                .IsValueType = True
                ' RecordCEOnPurchaseFlag and IncludeSubProductFlag default to False and use the
                ' YES_NO type reference, like ApprovedProgramFlag. Unlike that flag, neither is
                ' offered for advanced search.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            s.Add(blpi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is the only required audit field. ChangedBy, AddedOn and ChangedOn are
                ' optional, and both user fields are capped at 20 uppercase characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"

            End With
            s.Add(pi)


            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            s.Add(pi)


            dtpi = New DateValuePropertyInfo
            With dtpi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            s.Add(dtpi)


            longpi = New LongValuePropertyInfo
            With longpi
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId starts at 0 and shares the twelve-digit ceiling used by ProductId.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(longpi)

            blpi = New BooleanValuePropertyInfo
            With blpi
                .Name = "IncludeSubProductFlag"
                .ColumnName = "INCLUDE_SUB_PRODUCT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Include Sub-Products"
                .Description = "This value property allows for the setting of the Include Sub Product flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            s.Add(blpi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ProgramId"
                .ColumnName = "PROGRAM_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Program"
                .Description = "This value property displays the program ID."
                .IsValueType = True
                .IsRequired = True
                ' ProgramId is marked read-only on update only, so the third key part stays fixed
                ' for existing items and for each child list keyed on it.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' The anchored pattern accepts one to 24 characters drawn from word characters and
                ' the hyphen. CE-101 matches; CE 101 fails on the space, and a 25-character ID
                ' fails on length. In .NET, \w also admits Unicode letters and digits, not just
                ' ASCII.
                .ValidationExpression = "^([\w\-]{1,24})$"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
                ' ProgramId is one of exactly four entries offered for advanced search, together
                ' with ParentProduct, ProductCode and ApprovedProgramFlag.
                .IsAvailableforAdvancedSearch = True
            End With
            s.Add(pi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "CourseCode"
                .ColumnName = "COURSE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Course Code"
                .Description = "This value property displays the value of CourseCode"
                .IsValueType = True
                ' CourseCode shares the CODE_CODE type reference with ProgramId and ExamCode, and
                ' it is the local half of the CourseInfo association further down.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            s.Add(pi)


            pi = New StringValuePropertyInfo
            With pi
                .Name = "ExamCode"
                .ColumnName = "EXAM_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Exam Code"
                .Description = "This value property displays the value of Exam"
                .IsValueType = True
                ' ExamCode is the local half of the ExamInfo association and is also the name of
                ' the TestCode lookup parameter below.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            s.Add(pi)


            codepi = New CodePropertyInfo
            With codepi
                .Name = "ActivityTypeCode"
                .ColumnName = "ACTIVITY_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Activity Type"
                .Description = "This code property displays the Activity Type code."
                .AccessModifier = AccessModifiers.Public
                ' Each of the four AppCode properties passes a fixed subsystem of TRN and a type
                ' name, here ACTIVITY_TYPE, with False as the third CodeParameter argument. The
                ' four differ only in that type name and in their column.
                .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CodeParameter("Type", "ACTIVITY_TYPE", False))
            End With
            s.Add(codepi)

            codepi = New CodePropertyInfo
            With codepi
                .Name = "ContentTypeCode"
                .ColumnName = "CONTENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Content Type"
                .Description = "This code property displays the Content Type code"
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CodeParameter("Type", "CONTENT_TYPE", False))
            End With
            s.Add(codepi)


            codepi = New CodePropertyInfo
            With codepi
                .Name = "PassingGradeCode"
                .ColumnName = "PASSING_GRADE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Passing Grade"
                .Description = "This code property displays the Passing Grade code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CodeParameter("Type", "GRADE", False))
            End With
            s.Add(codepi)


            codepi = New CodePropertyInfo
            With codepi
                .Name = "RelatedProductTypeCode"
                .ColumnName = "RELATED_PRODUCT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Related Product Type"
                .Description = "This code property displays the Related Product Type code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CodeParameter("Type", "RELATED_PRODUCT_TYPE", False))
            End With
            s.Add(codepi)


            codepi = New CodePropertyInfo
            With codepi
                .Name = "TestCode"
                .ColumnName = "TEST_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' TestCode is typed as TestCode rather than AppCode. It takes a single parameter
                ' named ExamCode, with value EXAM_CODE and True as the third argument, in contrast
                ' to the fixed subsystem-and-type pairs passed with False above.
                .Type = GetType(TestCode)
                .Caption = "Test Code"
                .Description = "This code property displays the Test code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("ExamCode", "EXAM_CODE", True))
            End With
            s.Add(codepi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "CustomerTranscriptInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "CustomerTranscriptInfo"
                .Description = "This list property displays the transcript customers transcript information for the transcript program."
                .IsValueType = False
                ' For this aggregation child list, the pairs match the program's three key values
                ' to the target's same-named properties and are flagged TwoWay. MinOccurs and
                ' MaxOccurs are both 0 here, unlike the associations further down, which cap
                ' MaxOccurs at 1.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("ProgramId", "ProgramID", True, ValuePropogationFlags.TwoWay))
                ' Aggregation is shared by the child lists keyed on this program, whereas the
                ' product, course, sponsor, location and exam lookups below are declared as
                ' Association.
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "ProgramCEInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Program CE Info"
                .Description = "This list property displays the transcript program CE credits information for the selected transcript program."
                .IsValueType = False
                ' CE credit entries, and the required exams below, are joined on the same three
                ' key pairs as the customer transcripts.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramCEs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("ProgramId", "ProgramId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "ProgramExamInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Program Exam Info"
                .Description = "This list property displays the list of required exams for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("ProgramId", "ProgramId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "ProductInfo"
                ' ProductInfo is typed as the single-item interface IProduct, while its target
                ' collection is IProducts, and MaxOccurs 1 allows at most one match. The join is
                ' on ProductId alone, with no organization pairs.
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ProductInfo"
                .Description = "This list property represents product information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "CourseInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourse)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Courses"
                .Description = "This list property displays the transcript course information for the transcript program."
                .IsValueType = False
                ' The course is matched on organization, organization unit and CourseCode, with at
                ' most one course per program.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("CourseCode", "CourseCode", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "SponsorInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property represents sponsor information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("SponsorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("SponsorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "JointSponsorInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property represents joint sponsor information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("JointSponsorMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("JointSponsorSubCustomer", "SubCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "LocationInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property represents location customer information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("LocationMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("LocationSubCustomer", "SubCustomerId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "ExamInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Exam Info"
                .Description = "This list property displays the transcript exam information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                ' The exam lookup is keyed on the two organization values plus ExamCode, with at
                ' most one exam.
                .Relationship.Add(New RelationshipPair("ExamCode", "ExamCode", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Association
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "NewCustomerTranscriptInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "NewCustomerTranscriptInfo"
                ' This list uses the same target interface and the same three key pairs as
                ' CustomerTranscriptInfo, but is kept as a separately named list property.
                .Description = "This list property displays the ad-hoc transcript customers transcript information for the transcript program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("ProgramId", "ProgramID", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)


            listpi = New ListPropertyInfo
            With listpi
                .Name = "NewTranscriptUpload"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptUploads)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the transcript customers transcript information for the transcript program while records are uploaded via ASCII Transcript Upload."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptUploads)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)

            listpi = New ListPropertyInfo
            With listpi
                .Name = "TranscriptUploads"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptUploads)
                .PropertyType = PropertyTypeEnum.List
                ' TranscriptUploads uses the same ITranscriptUploads target as NewTranscriptUpload
                ' but adds the ProgramId pair, so it matches on the program's full three-part key.
                .Caption = "TranscriptUploads"
                .Description = "This list property displays the different transcript uploads."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptUploads)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0


                ' Relationship Pairs.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.TwoWay))
                .Relationship.Add(New RelationshipPair("ProgramId", "ProgramId", True, ValuePropogationFlags.TwoWay))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(listpi)

            ' UploadBatchId, CECreditTypeCodeList and HasRequiredExams set no ColumnName, so
            ' unlike the entries above they are not mapped to a TRN_PROGRAM column in this schema.
            pi = New StringValuePropertyInfo
            With pi
                .Name = "UploadBatchId"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "UploadBatchId"
                .Description = "This transient property displays the upload batch ID."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(pi)

            Dim opi As ObjectValuePropertyInfo
            opi = New ObjectValuePropertyInfo
            With opi
                .Name = "CECreditTypeCodeList"
                ' This entry is declared with ObjectValuePropertyInfo because its value is a code
                ' list object typed as ICodeList rather than a scalar.
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = ""
                .Description = "This transient property displays a list of CE credit type codes."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            s.Add(opi)

            blpi = New BooleanValuePropertyInfo
            With blpi
                .Name = "HasRequiredExams"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Has Required Exams"
                .Description = "This transient property displays required exams defined or not for the transcript program."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            ' Entries must be added to s before the finished schema is handed to Schemas just
            ' after this one.
            s.Add(blpi)


            ' Finally, add the schema to the collection.
            Me.Schemas.Add(s)

        End Sub

#End Region

#End Region

#Region "ADD/REMOVE/INDEX --------------------------------------------------------------------------------- "

        ''' <summary>
        ''' Shadows hides the base Item by name. Code holding a TranscriptPrograms reference gets a
        ''' typed result, while code holding the base type still reaches the base member. An index
        ''' outside 0 to Count - 1 yields Nothing instead of an exception: with three items, indices
        ''' 0, 1 and 2 return items, while -1 and 3 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProgram
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The cast assumes each stored item implements ITranscriptProgram; an item of
                    ' another type would make CType throw InvalidCastException.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
                End If
                Return Nothing
            End Get
        End Property
#End Region

#Region "NEW/CREATE/COPY ---------------------------------------------------------------------------------- "
        ''' <summary>
        ''' Filter.Reset clears earlier criteria first, so a previous Fill's conditions cannot
        ''' narrow this load. The three filters match key positions 1 to 3, so a complete key
        ''' identifies at most one program under the declared key. The inherited parameterless Fill
        ''' performs the actual load.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ProgramId As String)
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("ProgramId", ProgramId)
            Fill()
        End Sub
        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the new item's index when the base
        ''' appends at the end. Adding to an empty collection returns 0; adding to one holding four
        ''' items returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgram) As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptPrograms.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Casting to BindingList(Of IBusinessObject) reaches the inherited binding-list AddNew
        ''' instead of this method, which would otherwise call itself. Under Option Strict, the cast
        ''' compiles only because the base derives from that list type. BindingList.AddNew creates
        ''' the item through AddNewCore and adds it to the list before returning it. Unlike
        ''' CreateNew, this method does not set IsNewObjectFlag.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.TranscriptInfo.ITranscriptPrograms.AddNew
            Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
        End Function
        ''' <summary>
        ''' CreateNew takes the item from BaseCreateNew and marks it as new. This method does not
        ''' call Add itself, so a caller who wants the item listed passes it to Add afterwards.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.TranscriptInfo.ITranscriptPrograms.CreateNew
            Dim o As IBusinessObject
            o = Me.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return CType(o, CALNENIX.API.TranscriptInfo.ITranscriptProgram)
        End Function

        Public Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptProgram) Implements CALNENIX.API.TranscriptInfo.ITranscriptPrograms.Remove
            MyBase.Remove(Item)
        End Sub
#End Region

#Region "METADATA ------------------------------------------------------------------------------------------ "

        ''' <summary>
        ''' Shared, so it needs no instance. It resolves the concrete item type and, if that type
        ''' exposes a public static PropertyDescriptors method, invokes it. Otherwise it falls back
        ''' to TypeDescriptor.GetProperties on the type. Either way, the result describes the item's
        ''' properties, not the collection's own.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim t As Type
            Dim m As MethodInfo

            t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram))
            ' FlattenHierarchy is needed because GetMethod would otherwise not return a static
            ' method declared on a base class of the item type.
            m = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' On this fallback path, TypeDescriptor reads the properties of the item type
                ' itself.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoke receives Nothing as its target because the method is static. It also
                ' receives Nothing as its arguments, so the found method must take no parameters;
                ' a method with parameters would make Invoke throw TargetParameterCountException.
                Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If


        End Function


#End Region

    End Class

End Namespace
