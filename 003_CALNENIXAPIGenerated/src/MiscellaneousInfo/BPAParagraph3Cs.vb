' Gives a typed collection of BPA Paragraph 3C business objects on top of
' BusinessObjectCollection, mapped to the BPA_PARAGRAPH_3C table. InitializeClass fills the list
' and item interface fields, and resolves the concrete types for them through [Global].App.
' InitializeSchema then reads _ListInterface to name a schema of seventeen column mappings. It
' cannot run before InitializeClass has set that field. The six-argument Fill loads rows by
' placing one value per key column into Filter. Add, AddNew, CreateNew and Remove pass through to
' the base class and cast to or from IBPAParagraph3C, and the shared PropertyDescriptors exposes
' the item type's binding properties.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIXEnums = CALNENIX.Enumerations


Namespace MiscellaneousInfo


''' <summary>
''' Serializable works with the SerializationInfo constructor below, and the Bindable and
''' ListBindable attributes mark the collection for data binding.
''' </summary>
<Serializable(),  _
    ListBindable(True),  _
    Bindable(True),  _
    Description("A collection of BPA Paragraph 3C objects")>  _
Public Class BPAParagraph3Cs
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Cs


    #Region "Constructors"
    
    ''' <summary>
    ''' Every constructor only forwards its arguments to BusinessObjectCollection; this class adds
    ''' no state of its own at construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    
    ''' <summary>
    ''' Passes the organization and organization unit identifiers to the base constructor, whose use
    ''' of them is not part of this class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    
    ''' <summary>
    ''' Gives the collection a name and a parent business object. A name set here is kept by
    ''' InitializeClass because that method only fills an empty Name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    
    ''' <summary>
    ''' Runtime deserialization calls this constructor, which hands the stored info and context to
    ''' the base class to rebuild the collection.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

    #Region "Initialization"
    
    ''' <summary>
    ''' Sets the identity and type metadata that InitializeSchema and the base collection read. Name
    ''' must not be Nothing here, because its Length is read.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept; "BPAParagraph3Cs" is only the fallback when Name is
        ' empty.
        If Me.Name.Length = 0 Then
            Me.Name = "BPAParagraph3Cs"
        End If
        Me.CALNENIXNamespace = CALNENIXEnums.NamespaceEnum.MiscellaneousInfo
        Me._ListInterface = GetType(IBPAParagraph3Cs)
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IBPAParagraph3C)
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    #End Region

    #Region "Public Properties"
    
    ''' <summary>
    ''' Returns the element at nIndex when 0 &lt;= nIndex &lt; Items.Count. Otherwise the Get ends
    ''' without a Return and VB yields Nothing. For example, with three items, indexes 3 and -1 give
    ''' Nothing rather than an exception. With Option Strict Off, the base item is converted
    ''' implicitly, so an element that is not an IBPAParagraph3C fails at runtime.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph3C Implements IBPAParagraph3Cs.Item
        Get
          If nIndex >= 0 And nIndex < Me.Items.Count Then 
             Return MyBase.Item(nIndex)
          End If
        End Get
    End Property


    #End Region

    #Region "Public Methods"
    
    ''' <summary>
    ''' The six parameters match the six key positions that InitializeSchema assigns. These run from
    ''' OrganizationId (1) through AddressAnalysisCode (6), so a fill selects rows by the full key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String,
                                ByVal Publication As String, ByVal StatementDate As System.DateTime,
                                ByVal IssueSeq As Long, ByVal AddressAnalysisCode As String)

        ' Reset comes first, so the six criteria added below replace, rather than extend, any
        ' criteria left by an earlier call.
        Me.Filter.Reset()
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Me.Filter.Add("Publication", Publication)
        Me.Filter.Add("StatementDate", StatementDate)
        Me.Filter.Add("IssueSeq", IssueSeq)
        Me.Filter.Add("AddressAnalysisCode", AddressAnalysisCode)
        ' The parameterless Fill in the base class does the actual load, using the Filter built
        ' just above.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the position of the last element. For
    ''' example, a collection of four items grows to five, and the call returns 4.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IBPAParagraph3C) As Integer Implements IBPAParagraph3Cs.Add
        #If DEBUG Then
            ' Debug builds only: writes "Entering Add" to the trace listeners. The same block
            ' appears in AddNew and Remove.
            Dim mt As  _
                System.Reflection.MethodBase = _
                System.Reflection.MethodInfo.GetCurrentMethod()
            System.Diagnostics.Trace.WriteLine("Entering " + mt.Name)
        #End If
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Lets the base class create and add the item, then narrows it with CType. A base result of
    ''' another type raises InvalidCastException.
    ''' </summary>
    Public Function AddNew() As IBPAParagraph3C Implements IBPAParagraph3Cs.AddNew
#If DEBUG Then
        Dim mt As _
            System.Reflection.MethodBase = _
            System.Reflection.MethodInfo.GetCurrentMethod()
        System.Diagnostics.Trace.WriteLine("Entering " + mt.Name)
#End If
        Return CType(MyBase.AddNew(), IBPAParagraph3C)
    End Function
    
    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag to True before returning it,
    ''' which marks the object as new.
    ''' </summary>
    Public Function CreateNew() As IBPAParagraph3C Implements IBPAParagraph3Cs.CreateNew
        Dim result As IBusinessObject = Me.BaseCreateNew()
        result.IsNewObjectFlag = True
        Return CType(result, IBPAParagraph3C)
    End Function


    ''' <summary>
    ''' The cast to IBusinessObject selects the base Remove overload instead of calling this method
    ''' again.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IBPAParagraph3C) Implements IBPAParagraph3Cs.Remove
        #If DEBUG Then
            Dim mt As  _
                System.Reflection.MethodBase = _
                System.Reflection.MethodInfo.GetCurrentMethod()
            System.Diagnostics.Trace.WriteLine("Entering " + mt.Name)
        #End If
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    #End Region

    #Region "Schema Initialization"
    
    ''' <summary>
    ''' Describes each persisted property with its column, .NET type, caption, limits and key
    ''' position, then adds the finished schema to Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Schema()
        ' Schema.Name comes from _ListInterface, so InitializeClass must already have run, or
        ' FullName is read on Nothing.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "BPA Paragraph 3C"
        Schema.TableName = "BPA_PARAGRAPH_3C"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table 

        ' Each of the seventeen descriptors is created, configured inside a With block, and added
        ' to the schema in turn. The order of Schema.Add calls is the order of properties in the
        ' schema.
        Dim OrganizationIdProp As StringValuePropertyInfo
        Dim OrganizationUnitIdProp As StringValuePropertyInfo
        Dim PublicationProp As StringValuePropertyInfo
        Dim StatementDateProp As DateValuePropertyInfo
        Dim IssueSeqProp As LongValuePropertyInfo
        Dim JobIdProp As LongValuePropertyInfo
        Dim IssueDateProp As DateValuePropertyInfo
        Dim QualifiedPaidProp As DecimalValuePropertyInfo
        Dim QualifiedNonPaidProp As DecimalValuePropertyInfo
        Dim TotalQualifiedProp As DecimalValuePropertyInfo
        Dim RowNumberProp As DecimalValuePropertyInfo
        Dim AddedByProp As StringValuePropertyInfo
        Dim AddedOnProp As DateValuePropertyInfo
        Dim ChangedByProp As StringValuePropertyInfo
        Dim ChangedOnProp As DateValuePropertyInfo
        Dim ConcurrencyIdProp As LongValuePropertyInfo
        Dim AddressAnalysisCodeProp As CodePropertyInfo 
        OrganizationIdProp = New StringValuePropertyInfo
        With OrganizationIdProp
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition gives this column's place in the composite key. Six properties carry
            ' positions 1 to 6, and JobId, the amounts, RowNumber and the audit columns have none.
            .KeyPosition = 1 
            .MaxLength = 8 
            ' OrganizationId, OrganizationUnitId, AddedBy and ChangedBy use upper-case
            ' capitalization; Publication has no capitalization rule.
            .Capitalization = CALNENIXEnums.CapitalizationRuleEnum.Upper 
            ' Every property in this schema is marked ReadOnly, including the key columns and
            ' audit columns.
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationIdProp)
        OrganizationUnitIdProp = New StringValuePropertyInfo
        With OrganizationUnitIdProp
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2 
            .MaxLength = 8 
            .Capitalization = CALNENIXEnums.CapitalizationRuleEnum.Upper 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationUnitIdProp)
        PublicationProp = New StringValuePropertyInfo
        With PublicationProp
            .Name = "Publication"
            .ColumnName = "PUBLICATION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Publication"
            .Description = "This value property displays the publication."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3 
            ' Publication allows 24 characters, three times the 8-character limit on the two
            ' organization keys.
            .MaxLength = 24 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "PRODUCT_CODE"
        End With
        Schema.Add(PublicationProp)
        StatementDateProp = New DateValuePropertyInfo
        With StatementDateProp
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Statement Date"
            .Description = "This value property displays the statement date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "datetime"
        End With
        Schema.Add(StatementDateProp)
        IssueSeqProp = New LongValuePropertyInfo
        With IssueSeqProp
            .Name = "IssueSeq"
            .ColumnName = "ISSUE_SEQ"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Issue Sequence"
            .Description = "This value property displays the issue sequence."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5 
            ' The Int64 range is limited to twelve digits either side of zero, from -999999999999
            ' to 999999999999. JobId and ConcurrencyId use the same range.
            .MinValue = -999999999999 
            .MaxValue = 999999999999 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(IssueSeqProp)
        JobIdProp = New LongValuePropertyInfo
        With JobIdProp
            .Name = "JobId"
            .ColumnName = "JOB_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Job"
            .Description = "This value property displays the job ID."
            .IsValueType = True
            .IsRequired = True
            ' JobId is required but is not part of the key, so Fill cannot filter on it.
            .MinValue = -999999999999 
            .MaxValue = 999999999999 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(JobIdProp)
        IssueDateProp = New DateValuePropertyInfo
        With IssueDateProp
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "datetime"
        End With
        Schema.Add(IssueDateProp)
        QualifiedPaidProp = New DecimalValuePropertyInfo
        With QualifiedPaidProp
            .Name = "QualifiedPaid"
            .ColumnName = "QUALIFIED_PAID"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Qualified Paid"
            .Description = "This value property displays the qualified paid amount."
            .IsValueType = True
            .IsRequired = True
            ' The decimal amounts are limited to ten digits either side of zero, from -9999999999
            ' to 9999999999. RowNumber shares this range although it is not an amount.
            .MinValue = -9999999999D 
            .MaxValue = 9999999999D 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "numeric"
        End With
        Schema.Add(QualifiedPaidProp)
        QualifiedNonPaidProp = New DecimalValuePropertyInfo
        With QualifiedNonPaidProp
            .Name = "QualifiedNonPaid"
            .ColumnName = "QUALIFIED_NON_PAID"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Qualified Non Paid"
            .Description = "This value property displays the qualified non-paid amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D 
            .MaxValue = 9999999999D 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "numeric"
        End With
        Schema.Add(QualifiedNonPaidProp)
        TotalQualifiedProp = New DecimalValuePropertyInfo
        With TotalQualifiedProp
            ' TotalQualified is stored as its own column. Nothing in this schema derives it from
            ' QualifiedPaid and QualifiedNonPaid.
            .Name = "TotalQualified"
            .ColumnName = "TOTAL_QUALIFIED"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Total Qualified"
            .Description = "This value property displays the total qualified amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D 
            .MaxValue = 9999999999D 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "numeric"
        End With
        Schema.Add(TotalQualifiedProp)
        RowNumberProp = New DecimalValuePropertyInfo
        With RowNumberProp
            .Name = "RowNumber"
            .ColumnName = "ROW_NO"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Row Number"
            .Description = "This value property displays the row number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D 
            .MaxValue = 9999999999D 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "numeric"
        End With
        Schema.Add(RowNumberProp)
        AddedByProp = New StringValuePropertyInfo
        With AddedByProp
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20 
            .Capitalization = CALNENIXEnums.CapitalizationRuleEnum.Upper 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByProp)
        AddedOnProp = New DateValuePropertyInfo
        With AddedOnProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnProp)
        ' ChangedBy and ChangedOn are the only properties without IsRequired set, unlike AddedBy
        ' and AddedOn.
        ChangedByProp = New StringValuePropertyInfo
        With ChangedByProp
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20 
            .Capitalization = CALNENIXEnums.CapitalizationRuleEnum.Upper 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByProp)
        ChangedOnProp = New DateValuePropertyInfo
        With ChangedOnProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnProp)
        ConcurrencyIdProp = New LongValuePropertyInfo
        With ConcurrencyIdProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.AtomicValue 
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId defaults to zero (&H0) and is the only property here with a
            ' DefaultValue.
            .DefaultValue = &H0 
            .MinValue = -999999999999 
            .MaxValue = 999999999999 
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdProp)
        ' AddressAnalysisCode is a CodeObject typed as AppCode rather than a string, so it has no
        ' MaxLength. It completes the key at position 6.
        AddressAnalysisCodeProp = New CodePropertyInfo
        With AddressAnalysisCodeProp
            .Name = "AddressAnalysisCode"
            .ColumnName = "ADDRESS_ANALYSIS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIXEnums.PropertyTypeEnum.CodeObject 
            .Type = GetType(AppCode)
            .Caption = "Address Analysis"
            .Description = "Address Analysis"
            .KeyPosition = 6 
            .IsRequired = True
            .AccessModifier = CALNENIXEnums.AccessModifiers.ReadOnly 
            ' The "Type" parameter set to "ADDRESS_ANALYSIS" is attached to this code property;
            ' the final False argument is passed to CodeParameter unchanged.
            .Parameters.Add(New CodeParameter("Type", "ADDRESS_ANALYSIS", False))
        End With
        Schema.Add(AddressAnalysisCodeProp)
        ' The schema only takes effect once added to Schemas, after all seventeen properties are
        ' in place.
        Me.Schemas.Add(Schema)
    End Sub

    #End Region

    ''' <summary>
    ''' Needs no instance: resolves the concrete item type through [Global].App and asks it for its
    ''' property descriptors. If that type declares more than one public static PropertyDescriptors
    ''' overload, GetMethod raises AmbiguousMatchException.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim type As System.Type = [Global].App.GetAPITypeForInterface(GetType(IBPAParagraph3C))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        Dim propsMethod As MethodInfo = type.GetMethod(
            "PropertyDescriptors",
            Reflection.BindingFlags.[Static] Or Reflection.BindingFlags.[Public] Or Reflection.BindingFlags.FlattenHierarchy)
        If propsMethod Is Nothing Then
            ' When the item type offers no such method, the descriptors come from TypeDescriptor,
            ' which reflects its public properties.
            Return TypeDescriptor.GetProperties(type)
        Else
            ' Invoked with no target and no arguments because the method is static and
            ' parameterless. The result is cast to PropertyDescriptorCollection.
            Return CType(propsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
