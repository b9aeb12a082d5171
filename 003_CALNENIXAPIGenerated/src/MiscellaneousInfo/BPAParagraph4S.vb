' Describes the BPA_PARAGRAPH_4 table to the framework and gives typed access to a collection of
' its rows. InitializeClass links the collection to the IBPAParagraph4S list interface and the
' IBPAParagraph4 item interface, and resolves the concrete types through CALNENIX.Global.App.
' InitializeSchema builds one schema of twenty property descriptions, six of which form a
' composite key. The Fill overload loads rows by that key by writing each key column into the
' inherited Filter before calling the parameterless Fill. The Add, AddNew, CreateNew, Remove and
' indexer members narrow the base collection's untyped members to IBPAParagraph4, and the shared
' PropertyDescriptors gives data binding the item type's descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of BPA Paragraph 4 objects
    ''' </summary>
    ''' <remarks>
    ''' This class is used to manage/act on multiple objects of type BPA Paragraph 4 objects.<br/>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    <Description("A collection of BPA Paragraph 4 objects")> _
       <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    Public Class BPAParagraph4S
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S

#Region "Class Specific Initialization Methods"

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Default constructor
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub New()
            ' Passes no arguments to the base, so Name may start out empty; InitializeClass then
            ' supplies the default name "BPAParagraph4S".
            MyBase.New()
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Constructor that initializes the collection for an organization and
        '''     organization unit.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Forwards the organization and organization unit IDs to the base. They are the same
            ' values that make up key positions 1 and 2 in the schema.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Constructor that initializes the collection with a name and a parent object.
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' Forwards a collection name and the owning business object to the base. A non-empty
            ' Name given here is kept, because InitializeClass only replaces an empty one.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     This constructor creates the BPAParagraph4s collection class from
        '''     serialized data.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The class is marked Serializable, and formatter-based deserialization looks for a
            ' constructor with exactly this (SerializationInfo, StreamingContext) signature. All
            ' restoring is left to the base constructor.
            MyBase.New(info, context)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Initializes BPAParagraph4s collection with descriptive information
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a name passed to the (Name, ParentObject)
            ' constructor survives; for example "Rows" stays "Rows", while "" becomes
            ' "BPAParagraph4S".
            If Name.Length = 0 Then
                Name = "BPAParagraph4S"
            End If

            ' Tags the collection with the MiscellaneousInfo namespace value of the framework
            ' enumeration.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
            _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S)
            ' The concrete list class is looked up from the interface at run time rather than
            ' named directly, so whatever type the application maps to IBPAParagraph4S is used.
            _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is the contract that the indexer, Add, AddNew, CreateNew and
            ' Remove all cast to or accept.
            _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph4)
            ' The concrete item type comes from the same interface-to-type lookup that
            ' PropertyDescriptors uses for binding metadata.
            _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Handles indexer for collection.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4
            Get
                ' Both bounds are checked, so any index outside 0 to Count - 1 gives Nothing
                ' instead of an exception; with three items, indexes 0, 1 and 2 return rows, while
                ' -1 and 3 return Nothing. The plain And evaluates both comparisons, which is
                ' harmless here because neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to IBPAParagraph4 with CType, which throws
                    ' InvalidCastException if the stored object does not implement that interface.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.MiscellaneousInfo.IBPAParagraph4)
                End If

                ' Callers must test for Nothing, because an out-of-range index is reported this
                ' way and not by an exception.
                Return Nothing
            End Get
        End Property

#End Region

#Region " Data Access Method "

        '''--------------------------------------------------------------------------
        ''' <summary>
        '''     These methods are used to populate the collection from the database.
        ''' </summary>
        ''' <remarks>
        '''     This section contains an overload Fill method and various filter
        '''     properties to support the different ways of populating the collection.
        '''  </remarks>
        '''--------------------------------------------------------------------------
        Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String,
                                       Publication As String, StatementDate As Date,
                                       IssueSeq As Long, RowNumber As Decimal)
            ' The filter is reset before any conditions are added, so each call builds its
            ' conditions from a reset Filter.
            Filter.Reset()
            ' The six filter names are the six key property names of the schema, in key-position
            ' order 1 to 6. Passing all six therefore identifies a single BPA_PARAGRAPH_4 key.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Publication", Publication)
            ' StatementDate is passed as a Date and matches the DateTime type given to
            ' StatementDatePI.
            Filter.Add("StatementDate", StatementDate)
            ' IssueSeq is a Long and RowNumber a Decimal, matching the Int64 and Decimal types
            ' their schema entries declare.
            Filter.Add("IssueSeq", IssueSeq)
            Filter.Add("RowNumber", RowNumber)

            ' The parameterless Fill has to run last, after every condition has been added,
            ' because it is the call that uses the filter built above.
            Fill()
        End Sub
#End Region

#Region " Collection Management Methods "
        '''--------------------------------------------------------------------------
        ''' <summary>
        '''     This function adds a BPAParagraph4 object to the collection.
        ''' </summary>
        ''' <returns>   System.Int32 </returns>
        ''' <remarks></remarks>
        '''--------------------------------------------------------------------------
        Public Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4) As Integer
            ' The typed parameter means only IBPAParagraph4 objects reach the base Add through
            ' this overload.
            MyBase.Add(Item)

            ' The returned index is Count - 1 read after the base Add, which is the last position
            ' in the list; if Count is 3 after the call, 2 is returned.
            Return Count - 1
        End Function

        '''--------------------------------------------------------------------------
        ''' <summary>
        '''     This function adds a new BPAParagraph4 object to the collection.
        ''' </summary>
        ''' <returns>   BPAParagraph4 </returns>
        ''' <remarks></remarks>
        ''' -----------------------------------------------------------------------------
        Public Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4 _
               Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S.AddNew

            ' The base result is converted to IBPAParagraph4 on return. This conversion throws at
            ' run time if the created item does not implement that interface.
            Return MyBase.AddNew()
        End Function

        '''--------------------------------------------------------------------------
        ''' <summary>
        '''     Creates a new object of type BPA Paragraph 4.
        ''' </summary>
        ''' <returns>   BPAParagraph4 </returns>
        ''' <remarks>
        ''' </remarks>
        '''--------------------------------------------------------------------------
        Public Overloads Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4 _
               Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S.CreateNew

            ' BaseCreateNew produces the object typed only as IBusinessObject, so the flag on the
            ' next line can be set through that interface.
            Dim retval As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()

            ' The object is marked as new before the caller receives it, so framework code that
            ' checks IsNewObjectFlag sees it as not yet stored.
            retval.IsNewObjectFlag = True

            ' Returning an IBusinessObject from a function typed IBPAParagraph4 uses an implicit
            ' narrowing conversion. If the created object does not implement IBPAParagraph4, this
            ' fails with InvalidCastException.
            Return retval
        End Function

        '''--------------------------------------------------------------------------
        ''' <summary>
        '''     This procedure allows for the removal of a BPAParagraph4 object from the collection.
        ''' </summary>
        ''' <remarks></remarks>
        '''--------------------------------------------------------------------------
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4)
            ' The typed parameter limits this overload to IBPAParagraph4 objects; the removal
            ' itself is done by the base Remove.
            MyBase.Remove(Item)
        End Sub
#End Region

#Region "Class Schema and Object CreateNew method"

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Initializes the Schema for the BPAParagraph4 business object.
        ''' </summary>
        '''<remarks>
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()
            'create schema for BPAParagraph4 class
            Dim objSchema As CALNENIX.API.Core.ISchema
            objSchema = New CALNENIX.API.Core.Schema
            With objSchema
                ' The schema is named after the full name of the list interface, which
                ' InitializeClass assigns, so InitializeClass has to have run before this method.
                .Name = _ListInterface.FullName
                .ItemCaption = "BPA Paragraph 4"
                ' TableName together with each entry's ColumnName ties the property names to
                ' columns; for example OrganizationId reads ORG_ID.
                .TableName = "BPA_PARAGRAPH_4"
                ' The source is declared as a table rather than another kind of database object.
                .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

                'BPAParagraph4 Values
                Dim OrganizationIdPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With OrganizationIdPI
                    ' All twenty entries in this schema use the
                    ' ReadOnlyPropertyNonCloneableObjectProperty access modifier. Seventeen are
                    ' marked required; RegionSubCodeDescription, ChangedBy and ChangedOn are the
                    ' three that are not.
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' KeyPosition numbers the composite key from 1 to 6: OrganizationId,
                    ' OrganizationUnitId, Publication, StatementDate, IssueSeq and RowNumber.
                    ' These are the same six values the Fill overload filters on.
                    .KeyPosition = 1
                    .MaxLength = 8
                    ' AddedBy and ChangedBy set the same UpperCase rule; these are the only other
                    ' entries that set one.
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "ORG"
                End With
                .Add(OrganizationIdPI)

                Dim OrganizationUnitIdPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With OrganizationUnitIdPI
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 2
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "ORG"
                End With
                .Add(OrganizationUnitIdPI)

                Dim PublicationPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With PublicationPI
                    .Name = "Publication"
                    .ColumnName = "PUBLICATION"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Publication"
                    .Description = "This value property displays the publication."
                    .IsValueType = True
                    .IsRequired = True
                    ' Publication is key position 3, between the organization IDs and the
                    ' statement date.
                    .KeyPosition = 3
                    .MaxLength = 24
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "PRODUCT_CODE"
                End With
                .Add(PublicationPI)

                Dim StatementDatePI As New CALNENIX.API.Core.DateValuePropertyInfo()
                With StatementDatePI
                    .Name = "StatementDate"
                    .ColumnName = "STATEMENT_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Statement Date"
                    .Description = "This value property displays the statement date."
                    .IsValueType = True
                    .IsRequired = True
                    ' StatementDate is key position 4 and is the only date in the key. IssueDate,
                    ' AddedOn and ChangedOn are not key columns.
                    .KeyPosition = 4
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "datetime"
                End With
                .Add(StatementDatePI)

                Dim IssueSeqPI As New CALNENIX.API.Core.LongValuePropertyInfo()
                With IssueSeqPI
                    .Name = "IssueSeq"
                    .ColumnName = "ISSUE_SEQ"
                    .Type = GetType(System.Int64)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Issue Sequence"
                    .Description = "This value property displays the issue sequence."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 5
                    ' The Long bounds are twelve nines either way, far inside the Int64 range, so
                    ' a value such as 1000000000000 passes the Int64 type but is outside this
                    ' range.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(IssueSeqPI)

                ' JobId is required but has no KeyPosition, so it is not part of the composite key
                ' and the Fill overload does not filter on it.
                Dim JobIdPI As New CALNENIX.API.Core.LongValuePropertyInfo()
                With JobIdPI
                    .Name = "JobId"
                    .ColumnName = "JOB_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Job"
                    .Description = "This value property displays the job ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "NUMERIC_ID"
                End With
                .Add(JobIdPI)

                Dim RowNumberPI As New CALNENIX.API.Core.DecimalValuePropertyInfo()
                With RowNumberPI
                    .Name = "RowNumber"
                    .ColumnName = "ROW_NO"
                    .Type = GetType(System.Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Row Number"
                    .Description = "This value property displays the row number."
                    .IsValueType = True
                    .IsRequired = True
                    ' RowNumber is the last key position, 6, and is a Decimal rather than a Long.
                    ' Its bounds on the next lines are ten nines either way.
                    .KeyPosition = 6
                    .MinValue = -9999999999D
                    .MaxValue = 9999999999D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "numeric"
                End With
                .Add(RowNumberPI)

                Dim IssueDatePI As New CALNENIX.API.Core.DateValuePropertyInfo()
                With IssueDatePI
                    .Name = "IssueDate"
                    .ColumnName = "ISSUE_DATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Issue Date"
                    .Description = "This value property displays the issue date."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "datetime"
                End With
                .Add(IssueDatePI)

                Dim QualifiedPaidPI As New CALNENIX.API.Core.DecimalValuePropertyInfo()
                With QualifiedPaidPI
                    .Name = "QualifiedPaid"
                    .ColumnName = "QUALIFIED_PAID"
                    .Type = GetType(System.Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Qualified Paid"
                    .Description = "This value property displays the qualified paid amount."
                    .IsValueType = True
                    .IsRequired = True
                    ' Each of the four decimal amount entries (QualifiedPaid, QualifiedNonPaid,
                    ' TotalQualified and SingleCopy) shares RowNumber's range of ten nines either
                    ' way.
                    .MinValue = -9999999999D
                    .MaxValue = 9999999999D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "numeric"
                End With
                .Add(QualifiedPaidPI)

                Dim RegionSubCodeDescriptionPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With RegionSubCodeDescriptionPI
                    .Name = "RegionSubCodeDescription"
                    .ColumnName = "REGION_SUB_CODE_DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Sub-Region"
                    .Description = "This value property displays the region sub-code description."
                    .IsValueType = True
                    ' RegionSubCodeDescription and RegionCodeDescription both allow 50 characters
                    ' with the same TypeRef, but only RegionCodeDescription is marked required.
                    .MaxLength = 50
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(RegionSubCodeDescriptionPI)

                Dim QualifiedNonPaidPI As New CALNENIX.API.Core.DecimalValuePropertyInfo()
                With QualifiedNonPaidPI
                    .Name = "QualifiedNonPaid"
                    .ColumnName = "QUALIFIED_NON_PAID"
                    .Type = GetType(System.Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Qualified Non Paid"
                    .Description = "This value property displays the qualified non-paid amount."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -9999999999D
                    .MaxValue = 9999999999D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "numeric"
                End With
                .Add(QualifiedNonPaidPI)

                Dim TotalQualifiedPI As New CALNENIX.API.Core.DecimalValuePropertyInfo()
                With TotalQualifiedPI
                    .Name = "TotalQualified"
                    .ColumnName = "TOTAL_QUALIFIED"
                    .Type = GetType(System.Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Total Qualified"
                    .Description = "This value property displays the total qualified amount."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -9999999999D
                    .MaxValue = 9999999999D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "numeric"
                End With
                .Add(TotalQualifiedPI)

                Dim SingleCopyPI As New CALNENIX.API.Core.DecimalValuePropertyInfo()
                With SingleCopyPI
                    .Name = "SingleCopy"
                    .ColumnName = "SINGLE_COPY"
                    .Type = GetType(System.Decimal)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Single Copy Quantity"
                    .Description = "This value property displays the single copy."
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -9999999999D
                    .MaxValue = 9999999999D
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "numeric"
                End With
                .Add(SingleCopyPI)

                Dim RegionCodeDescriptionPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With RegionCodeDescriptionPI
                    .Name = "RegionCodeDescription"
                    .ColumnName = "REGION_CODE_DESCRIPTION"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Description"
                    .Description = "This value property displays the region code description."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                .Add(RegionCodeDescriptionPI)

                Dim AddedByPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With AddedByPI
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "USER_ID"
                End With
                .Add(AddedByPI)

                Dim AddedOnPI As New CALNENIX.API.Core.DateValuePropertyInfo()
                With AddedOnPI
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "datetime"
                End With
                .Add(AddedOnPI)

                Dim ChangedByPI As New CALNENIX.API.Core.StringValuePropertyInfo()
                With ChangedByPI
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(System.String)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "USER_ID"
                End With
                .Add(ChangedByPI)

                ' ChangedOn sets no IsRequired, unlike AddedOn, so it follows ChangedBy rather
                ' than the add-audit pair.
                Dim ChangedOnPI As New CALNENIX.API.Core.DateValuePropertyInfo()
                With ChangedOnPI
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(System.DateTime)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "datetime"
                End With
                .Add(ChangedOnPI)

                Dim ConcurrencyIdPI As New CALNENIX.API.Core.LongValuePropertyInfo()
                With ConcurrencyIdPI
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(System.Int64)
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DatabaseField
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' ConcurrencyId is the only entry in the schema with an explicit DefaultValue,
                    ' which is 0, and it uses the same twelve-nine Long bounds as IssueSeq and
                    ' JobId.
                    .DefaultValue = 0
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty
                    .TypeRef = "CONCURRENCY_ID"
                End With
                .Add(ConcurrencyIdPI)

                Dim AuditRegionBreakCodePI As New CALNENIX.API.Core.CodePropertyInfo()
                With AuditRegionBreakCodePI
                    .Name = "AuditRegionBreakCode"
                    .ColumnName = "AUDIT_REGION_BREAK_CODE"
                    .IsValueType = True
                    ' AuditRegionBreakCode is the only LookupListProperty here, and its Type is
                    ' AppCode instead of a primitive, so it carries no length or range bounds.
                    .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.LookupListProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Audit Region Break"
                    .Description = "Audit Region Break"
                    .IsRequired = True
                    .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyPropertyNonCloneableObjectProperty

                    'add a code parameter so that we can have multiple lookup list values stored
                    .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AUDIT_REGION_BREAK", False))
                End With
                ' The CodeParameter with name "Type" and value "AUDIT_REGION_BREAK" is added to
                ' the entry before the entry is added to the schema.
                .Add(AuditRegionBreakCodePI)

            End With

            ' The schema is registered only after all twenty entries are in place.
            Schemas.Add(objSchema)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        '''     Creates and returns a new PropertyDescriptorCollection for TNG data
        '''     binding.
        ''' </summary>
        '''<remarks>
        ''' </remarks>
        Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' This method is Shared and builds no collection instance; it works entirely from the
            ' item type resolved through the interface.
            Dim objType As Type
            ' The item interface, not this collection's own type, is resolved, so the reflection
            ' below never finds this same method.
            objType = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph4))

            Dim objMethod As Reflection.MethodInfo

            ' The method is found by name only. Static, Public and FlattenHierarchy also match a
            ' public shared PropertyDescriptors inherited from a base class. By standard .NET
            ' reflection, more than one overload with this name makes GetMethod throw
            ' AmbiguousMatchException.
            objMethod = objType.GetMethod("PropertyDescriptors", _
                                                  Reflection.BindingFlags.Static Or _
                                                  Reflection.BindingFlags.Public Or _
                                                  Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, TypeDescriptor.GetProperties gives the
            ' standard descriptors of the type. Otherwise the method is invoked with no target and
            ' no arguments, which suits only a parameterless shared method, and its result is cast
            ' to PropertyDescriptorCollection.
            If objMethod Is Nothing Then
                ' -- if no static getter exists, simply return what the BO returns by default
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' -- if static getter exists on BO, use it to return the property descriptors
                Return CType(objMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
