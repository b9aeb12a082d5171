' Holds a bindable collection of BPA export view rows read from the BPA_EXPORT_VW database view,
' and describes their layout to the shared business object framework. InitializeClass records the
' list and item interfaces and resolves each to a concrete type through App. InitializeSchema then
' uses the list interface name to build one schema of read-only columns and child list links. Fill
' turns four key values into filter entries and hands the loading to the base Fill. The typed add,
' create, remove and index members wrap base collection calls so that callers see IBPAExportView,
' and a shared helper exposes the item type's property descriptors for design-time binding.
Option Explicit On
Imports CALNENIX.API.CORE
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.TaxpayerInfo
Imports CALNENIX.API.LocationInfo
Imports CALNENIX.API.UserInfo
Imports CALNENIX.API.AccountsReceivableInfo
Imports CALNENIX.API.PublicationInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Core.Validation
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Namespace MiscellaneousInfo
''' <summary>
'''     A collection of BPA Export View objects
''' </summary>
<Serializable()> _
<ComponentModel.Description("A collection of BPA Export View objects")> _
<ListBindable(TRUE)> _
<Bindable(TRUE)> _
Public Class BPAExportViewList
    Inherits BusinessObjectCollection
    Implements IBPAExportViewList

    ''' <summary>
    '''     Constructor
    ''' </summary>
    Public Sub New()
        ' This class adds nothing of its own at construction; its name, types and schema are set
        ' only in the two overrides below.
        MyBase.New()
    End Sub

    ''' <summary>
    '''     Constructor
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' The organization and organization unit identifiers go straight to the base collection;
        ' this class keeps no copy of them and does not put them into the filter.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    '''     Constructor
    ''' </summary>
    ''' <remarks>
    '''     The object is instantiated with a parent object
    ''' </remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Used when the list belongs to a parent business object under the given name. A non-empty
        ' Name given here is kept, because InitializeClass assigns the default only when Name is
        ' empty.
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    '''     The constructor for serialization
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                      ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This is the deserialization constructor used by the Serializable pattern. This class
        ' declares no fields of its own, so passing info and context to the base is the whole
        ' restore step.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity the framework uses for this list: the default name, its namespace, and the
    ''' list and item interfaces together with the concrete types App maps them to. InitializeSchema
    ''' reads _ListInterface, so this must have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The name is filled in only when none was given, so a name passed in with a parent object
        ' survives. For example, an empty Name becomes "BPAExportViewList", while "Exports" stays
        ' as it is.
        If Name.Length = 0 Then Name = "BPAExportViewList"
        CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
        _ListInterface = GetType(IBPAExportViewList)
        ' The concrete type comes from App's interface-to-type lookup, not from this class itself,
        ' so the stored list type follows whatever App returns for IBPAExportViewList.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IBPAExportView)
        ' PropertyDescriptors repeats this same item lookup on its own, because it is Shared and
        ' cannot read this instance field.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <param name="nIndex">Index of item to get</param>
    ''' <value>
    '''     The BPA Export View at the provided index
    ''' </value>
    ''' <returns>A reference of type IBPAExportView to  the BPA Export View at the specified index</returns>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IBPAExportView Implements IBPAExportViewList.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing, so callers must check the
            ' result. For example, with 3 items, index 2 returns the third item, while 3 or -1
            ' return Nothing. And evaluates both comparisons, which does no harm here because
            ' neither one indexes Items.
            Return If(nIndex >= 0 And nIndex < Items.Count, CType(Items(nIndex), IBPAExportView), Nothing)
        End Get
    End Property

    ''' <summary>
    '''     Fills the list with BPAExportView objects based on the passed filter criteria
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal Publication As System.String, ByVal StatementDate As System.DateTime)
        ' Clearing the filter first stops criteria left from an earlier Fill call from narrowing
        ' this one.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("Publication", Publication)
        ' The date goes into the filter as text from CStr, not as a Date value. Its form therefore
        ' follows Visual Basic's date-to-string conversion for the current culture, and a value at
        ' midnight has no time part in that text.
        Filter.Add("StatementDate", CStr(StatementDate))
        ' The parameterless base Fill does the loading with the four criteria just added. Their
        ' names match the schema properties that hold key positions 1 to 4.
        Fill()
        
    End Sub

    ''' <summary>
    '''     Adds an existing BPA Export View to the list
    ''' </summary>
    Public Shadows Function Add(ByVal Item As IBPAExportView) As Integer Implements IBPAExportViewList.Add
        ' Shadows hides the base Add so the interface gets a typed signature; the item itself
        ' still goes through the base add.
        MyBase.Add(Item)
        ' The index reported is the last slot after the add. For example, adding to a list of 2
        ' items returns 2 for the new third item. This matches the item's real position only when
        ' the base add appends at the end.
        Return Count - 1
    End Function

    ''' <summary>
    '''     Adds a new BPA Export View to the list
    ''' </summary>
    Public Shadows Function AddNew() As IBPAExportView Implements IBPAExportViewList.AddNew
        ' The base creates and adds the item. The cast throws InvalidCastException if the created
        ' object does not implement IBPAExportView.
        Return CType(MyBase.AddNew(), IBPAExportView)
    End Function

	''' <summary>
    '''     Virtual method to allow a custom business object to be used
    ''' </summary>
	Public Shadows Function CreateNew() As IBPAExportView Implements IBPAExportViewList.CreateNew
		' BaseCreateNew builds the object. Unlike AddNew, nothing in this method adds it to the
		' list.
		Dim Obj As IBusinessObject = MyBase.BaseCreateNew
		' The flag is set before the object is handed out, so every caller receives it with
		' IsNewObjectFlag already True.
		Obj.IsNewObjectFlag = True
		Return CType(Obj, IBPAExportView)
	End Function
	
    ''' <summary>
    '''     Removes the provided BPA Export View from the list
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IBPAExportView) Implements IBPAExportViewList.Remove
        ' Removal is delegated to the base collection; the Shadows signature limits callers of
        ' this class to IBPAExportView items.
        MyBase.Remove(Item)
    End Sub    

    ''' <summary>
    ''' Describes the row layout mapped onto the BPA_EXPORT_VW view: four key columns, two further
    ''' required columns and a set of child list properties, all read-only. Schema.Name reads
    ''' _ListInterface.FullName, which throws NullReferenceException if InitializeClass has not yet
    ''' set the interface.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
		
		
        Dim schema As ISchema = New Schema
		schema.Name = _ListInterface.FullName
		schema.ItemCaption = "BPA Export View"
		schema.TableName = "BPA_EXPORT_VW"
		' Marking the source as a View fits with every property below being ReadOnly.
		schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
        Dim stringProp As StringValuePropertyInfo
        Dim dateProp As DateValuePropertyInfo
        Dim longProp As LongValuePropertyInfo
		' One variable is reused for each property kind. Each New makes a fresh instance only
		' after the previous one has been added, so the schema keeps every earlier object.
		Dim p As ListPropertyInfo
		
		stringProp = New StringValuePropertyInfo
		With stringProp
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			.IsRequired = True	
			' KeyPosition orders the composite key: OrganizationId is 1, OrganizationUnitId 2,
			' Publication 3 and StatementDate 4. IssueSeq and IssueDate are required but have no
			' key position.
			.KeyPosition = 1
			' MaxLength is 8 here and for OrganizationUnitId, and 24 for Publication; the date and
			' numeric columns set no length.
			.MaxLength = 8
			' Only the two organization identifiers carry a capitalization rule; Publication has
			' none.
			.Capitalization = CapitalizationRuleEnum.FirstUpperRestLower
			.AccessModifier = AccessModifiers.ReadOnly
			' Both organization columns share the ORG TypeRef, while Publication uses
			' PRODUCT_CODE.
			.TypeRef = "ORG"
		End With
		schema.Add(stringProp)	
		stringProp = New StringValuePropertyInfo
		With stringProp
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.IsRequired = True	
			.KeyPosition = 2
			.MaxLength = 8	
			.Capitalization = CapitalizationRuleEnum.FirstUpperRestLower
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "ORG"
		End With
		schema.Add(stringProp)	
		stringProp = New StringValuePropertyInfo
		With stringProp
			.Name = "Publication"
			.ColumnName = "PUBLICATION"
			.Type = GetType(String)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Publication"
			.Description = "Publication"
			.IsValueType = True
			.IsRequired = True	
			.KeyPosition = 3
			.MaxLength = 24	
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "PRODUCT_CODE"
		End With
		schema.Add(stringProp)	
		dateProp = New DateValuePropertyInfo
		With dateProp
			.Name = "StatementDate"
			.ColumnName = "STATEMENT_DATE"
			.Type = GetType(Date)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Statement Date"
			.Description = "Statement Date"
			.IsValueType = True
			.IsRequired = True	
			.KeyPosition = 4
			.AccessModifier = AccessModifiers.ReadOnly
			' Both date columns use the datetime TypeRef and set no range limits.
			.TypeRef = "datetime"
		End With
		schema.Add(dateProp)	
		longProp = New LongValuePropertyInfo
		With longProp
			.Name = "IssueSeq"
			.ColumnName = "ISSUE_SEQ"
			.Type = GetType(Long)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Issue Seq"
			.Description = "Issue Seq"
			.IsValueType = True
			.IsRequired = True	
				' The range is symmetric at twelve nines, so IssueSeq accepts at most twelve
				' digits on either side of zero. For example, 999999999999 is inside the range and
				' 1000000000000 is outside.
				.MinValue = -999999999999L
				.MaxValue = 999999999999L
		.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "NUMERIC_ID"
		End With
		schema.Add(longProp)
		dateProp = New DateValuePropertyInfo
		With dateProp
			.Name = "IssueDate"
			.ColumnName = "ISSUE_DATE"
			.Type = GetType(Date)
		.PropertyType = PropertyTypeEnum.Value	
			.Caption = "Issue Date"
			.Description = "Issue Date"
			.IsValueType = True
			.IsRequired = True	
			.AccessModifier = AccessModifiers.ReadOnly
			.TypeRef = "datetime"
		End With
		schema.Add(dateProp)	
		' Each list property ties a child collection to this row. Its RelationshipPair entries
		' name which parent value is copied into which child property, flowing from parent to
		' child. Every list here sets both MinOccurs and MaxOccurs to 0 and uses
		' AggregationRelationship.
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph12s"
			.Type = GetType(IBpaParagraph12S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 1 2"
			.Description = "This list property displays the BPAParagraph12 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBpaParagraph12S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			' Paragraph 1 2 links on the four key columns only. Paragraphs 3B, 3C and 4 add
			' IssueSeq, paragraph 10 adds IssueDate, and the four paragraph 9 view lists leave out
			' StatementDate.
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph3As"
			.Type = GetType(IBPAParagraph3AS)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 3A"
			.Description = "This list property displays the BPAParagraph3A Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph3AS)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph3Bs"
			.Type = GetType(IBPAParagraph3BS)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 3B"
			.Description = "This list property displays the BPA Paragraph 3B Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph3BS)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			' With IssueSeq added, this link passes five values to the child, the same as the 3C
			' and 4 lists.
			.Relationship.Add(New RelationshipPair("IssueSeq", "IssueSeq", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph3Cs"
			.Type = GetType(IBPAParagraph3CS)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 3C"
			.Description = "This list property displays the BPA Paragraph 3B Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph3CS)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("IssueSeq", "IssueSeq", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph4s"
			.Type = GetType(IBPAParagraph4S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 4"
			.Description = "This list property displays the BPA Paragraph 4 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph4S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("IssueSeq", "IssueSeq", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph5s"
			.Type = GetType(IBPAParagraph5S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 5"
			.Description = "This list property displays the BPA Paragraph 5 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph5S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph6s"
			.Type = GetType(IBPAParagraph6S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 6"
			.Description = "This list property displays the BPA Paragraph 6 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph6S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph8s"
			.Type = GetType(IBPAParagraph8S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 8"
			.Description = "This list property displays the BPA Paragraph 8 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph8S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph9s"
			.Type = GetType(IBPAParagraph9S)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 9"
			.Description = "This list property displays the BPA Paragraph 9 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph9S)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph10s"
			.Type = GetType(IBPAParagraph10s)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph 10"
			.Description = "This list property displays the BPA Paragraph 10 Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph10s)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			' Paragraph 10 takes IssueDate, rather than IssueSeq, as its fifth linked value.
			.Relationship.Add(New RelationshipPair("IssueDate", "IssueDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "SubscriptionAuditViewList"
			.Type = GetType(ISubscriptionAuditViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "Subscription Audit View"
			.Description = "This list property displays the Subscription Audit View List Information."
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ISubscriptionAuditViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			' Subscription audit rows link on Publication as their only key column; no
			' organization values are passed to them.
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			' This is the only pair whose two names differ: the parent's IssueSeq flows into the
			' child's AuditedIssueNumber. For example, an IssueSeq of 42 becomes an
			' AuditedIssueNumber of 42 on the child side.
			.Relationship.Add(New RelationshipPair("IssueSeq", "AuditedIssueNumber", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph91ViewList"
			.Type = GetType(IBPAParagraph91ViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph_9_1 View"
			.Description = ""
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph91ViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			' The paragraph 9 view lists link on organization, unit and publication only, so
			' StatementDate is never passed to them.
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph92ViewList"
			.Type = GetType(IBPAParagraph92ViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph_9_2 View"
			.Description = ""
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph92ViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph93ViewList"
			.Type = GetType(IBPAParagraph93ViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph_9_3  View"
			.Description = ""
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph93ViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph94ViewList"
			.Type = GetType(IBPAParagraph94ViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPA Paragraph_9_4 View"
			.Description = ""
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph94ViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)
		p = New ListPropertyInfo
		With p
			.Name = "BPAParagraph3A1ViewList"
			.Type = GetType(IBPAParagraph3A1ViewList)
		.PropertyType = PropertyTypeEnum.List	
			.Caption = "BPAParagraph3A_1 View"
			.Description = ""
			.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IBPAParagraph3A1ViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
			' Unlike the paragraph 9 views, this 3A view list passes StatementDate along with the
			' other three keys.
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("Publication", "Publication", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.Add(New RelationshipPair("StatementDate", "StatementDate", True, ValuePropogationFlags.FromParentToChild))
			.Relationship.RelationshipType = RelationshipTypeEnum.AggregationRelationship 
			.AccessModifier = AccessModifiers.ReadOnly
		End With				
		schema.Add(p)

        ' The finished schema is registered with the collection, holding 6 value properties and 16
        ' list properties.
        Schemas.Add(schema)
    End Sub
    ''' <summary>
    '''  Returns the property descriptor collection for the BPAExportView type
    ''' </summary>   
    ''' <remarks>This property descriptor collection can be used to obtain design-time collection of extended properties 
    ''' for a particular instance of the BPAExportView object</remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Because this member is Shared, it cannot use the instance's _ItemType, so it repeats the
        ' App lookup for IBPAExportView.
        Dim t As Type = App.GetAPITypeForInterface(GetType(IBPAExportView))
        ' Looks for a public Shared PropertyDescriptors method on the item type; FlattenHierarchy
        ' lets it find one declared on a base class.
        Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", _
                                        Reflection.BindingFlags.Static Or _
                                        Reflection.BindingFlags.Public Or _
                                        Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' When no such method exists, standard TypeDescriptor reflection over the concrete
            ' item type is used as the fallback.
            Return TypeDescriptor.GetProperties(t)
        Else
            ' The method is invoked with no instance and no arguments, so it must take no
            ' parameters. Its result must be a PropertyDescriptorCollection, or the cast fails.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class

End Namespace
