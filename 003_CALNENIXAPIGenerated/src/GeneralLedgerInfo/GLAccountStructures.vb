Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo

''' <summary>
''' A collection of GLAccountStructure objects.
''' </summary>
<Serializable()>
<ListBindable(True)>
<Description("A collection of GLAccountStructure objects.")>
<Bindable(True)>
Public Class GLAccountStructures
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures

#Region " Constructors "
    ''' <summary>Creates an empty list.</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Creates a list by filling it with its data name.</summary>
    ''' <param name="OrgId">The user's Organization information.</param>
    ''' <param name="OrgUnitId">The user's OrganizationUnit infromation.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' The organization and organization-unit IDs are passed to the base collection, which
        ' handles filling.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>Creates a list using property information from its parent.</summary>
    ''' <param name="Name">The name of the list.</param>
    ''' <param name="ParentObject">A reference to the parent object.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' The list name and parent come from the parent object's property, and InitializeClass
        ' keeps this name when it is not empty.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>Automatic deserialization constructor.</summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' This is required because the class is marked Serializable. Restoring state is left to
        ' the base collection.
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Initialization Methods "
    Protected Overrides Sub InitializeClass()
        ' A name already supplied, such as the one from the parent-object constructor, is kept.
        If Name.Length = 0 Then Name = "GLAccountStructures"

        CALNENIXNamespace = Enumerations.NamespaceEnum.GeneralLedgerInfo
        ' InitializeSchema reads _ListInterface.FullName, so this must be set before the schema is
        ' built.
        _ListInterface = GetType(IGLAccountStructures)
        ' The concrete list and item types are resolved through App from their interfaces, not
        ' named directly.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IGLAccountStructure)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Public Methods "
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IGLAccountStructure Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures.Item
        Get
            ' The non-short-circuit And is harmless here because both tests only read values. An
            ' out-of-range index returns Nothing rather than throwing: with 3 items, index 3 or -1
            ' gives Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IGLAccountStructure)
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal SegmentNumber As Long)
        ' Reset clears criteria left by an earlier Fill, so they cannot narrow this query.
        Filter.Reset()
        ' The filter keys are schema property names, not column names. OrganizationId and
        ' SegmentNumber are key positions 1 and 2, so together they cover the whole schema key.
        Filter.Add("OrganizationId", OrganizationId)
        ' The filter takes strings, so a segment number of 3 is passed as "3".
        Filter.Add("SegmentNumber", CType(SegmentNumber, String))

        Fill()
    End Sub

    ''' <summary>This method adds a item to the current list.</summary>
    ''' <param name="Item">Specifies the item to add to the collection.</param>
    ''' <returns>The position in which the object was added.</returns>
    Public Shadows Function Add(ByVal Item As IGLAccountStructure) As Integer
        MyBase.Add(Item)
        ' This reports the last index, so it is the new item's position only if the base Add
        ' appends at the end. For example, adding to a list of 2 returns 2.
        Return Me.Count - 1
    End Function

    ''' <summary>Allows creation of a new object.</summary>
    Public Shadows Function AddNew() As IGLAccountStructure
        Return DirectCast(MyBase.AddNew, IGLAccountStructure)
    End Function

    ''' <summary> Creates a new object in the list.</summary>
    ''' <remarks> CreateNew IS a backward compatibility method. It has been replaced by 
    ''' AddNew, but preserved to maintain compatibility with legacy code.
    ''' <para></para><para>CAUTION: This method should be used with great care when interacting
    ''' with a databound control, as it performs different functions depending on
    ''' contextual usage. When adding an object to a list from a windows form,
    ''' AddNew should be used. This method adds a record to the 'Filter' list
    ''' (new object list for a collection.) This will associate a new object to
    ''' a collection list.
    ''' <para></para><para>However, when dealing with a form that has a grid at the top and
    ''' detailed information on the bottom [Master/Detail display], then CreateNew
    ''' should be used to create the individual object. This will add the new object 
    ''' to the collection NewObjectList, but it will not create a record in the Filter
    ''' list of that collection because that action is normally taken by the parent object.</para>
    ''' </remarks>
    Public Shadows Function CreateNew() As IGLAccountStructure
        ' The base call creates the object, and it is explicitly flagged as new before it is
        ' handed out.
        Dim item As IBusinessObject = MyBase.BaseCreateNew
        item.IsNewObjectFlag = True
        Return DirectCast(item, IGLAccountStructure)
    End Function

    ''' <summary>This method removes a item from the current list.</summary>
    ''' <param name="Item">Specifies the item to remove from the collection.</param>
    Public Shadows Sub Remove(ByVal Item As IGLAccountStructure)
        MyBase.Remove(Item)
    End Sub

    ''' <summary> Loops through all Account Structures in list and sets Company Segment flag to False if not the passed object.</summary>
    ''' <param name="oAccStructure">The account structure actual object.</param>
    Public Overridable Sub ResetCompanySegmentFlagOnOtherAccountStructures(ByVal oAccStructure As IGLAccountStructure) Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountStructures.ResetCompanySegmentFlagOnOtherAccountStructures
        Throw New NotImplementedException(" ResetCompanySegmentFlagOnOtherAccountStructures is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
#End Region

#Region " InitializeSchema "
    Protected Overrides Sub InitializeSchema()
        Dim prpSchema As ISchema
        prpSchema = New Schema()
        ' The schema is named after the list interface, so it is tied to IGLAccountStructures
        ' rather than to the concrete type.
        prpSchema.Name = _ListInterface.FullName
        prpSchema.ItemCaption = "GL Account Structure"
        prpSchema.TableName = "FGL_ACCOUNT_STRUCTURE"
        prpSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim appstring As StringValuePropertyInfo

With CType(prpSchema, ISchema)
' OrganizationId
appstring = New StringValuePropertyInfo
With appstring
 .Name = "OrganizationId"
.ColumnName = "ORG_ID"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Organization"
.Description = "This value property displays the organization ID."
.IsValueType = True
.IsRequired = True
.IsReadOnly.OnUpdate = True
' Organization and segment number together form the key. The organization can be set on insert but
' not changed afterwards.
.KeyPosition = 1

.MaxLength = 8
.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
.AccessModifier = AccessModifiers.Public
.TypeRef = "ORG"
End With
.Add(appstring)


' SegmentNumber
Dim applong As New LongValuePropertyInfo
With applong
 .Name = "SegmentNumber"
.ColumnName = "SEGMENT_NO"
.Type = GetType(Long)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Segment Number"
.Description = "This value property displays the segment number."
.IsValueType = True
.IsRequired = True
' The segment number is read-only on both insert and update, unlike the organization ID.
.IsReadOnly.OnInsert = True
.IsReadOnly.OnUpdate = True
.KeyPosition = 2

' Eighteen nines is still below Long.MaxValue, so the bound fits the property type.
.MaxValue = 999999999999999999
.AccessModifier = AccessModifiers.Public
.TypeRef = "numeric"
End With
.Add(applong)


' SegmentStartPosition
applong = New LongValuePropertyInfo
With applong
 .Name = "SegmentStartPosition"
.ColumnName = "SEGMENT_START_POSITION"
.Type = GetType(Long)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Segment Start Position"
.Description = "This value property displays the segment start position."
.IsValueType = True
.IsRequired = True

.MaxValue = 9999
.AccessModifier = AccessModifiers.Public
.TypeRef = "int"
End With
.Add(applong)


' SegmentLength
applong = New LongValuePropertyInfo
With applong
 .Name = "SegmentLength"
.ColumnName = "SEGMENT_LENGTH"
.Type = GetType(Long)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Segment Length"
.Description = "This value property displays the segment length."
.IsValueType = True
.IsRequired = True

.MaxValue = 999
.AccessModifier = AccessModifiers.Public
.TypeRef = "numeric"
End With
.Add(applong)


' SegmentDescription
appstring = New StringValuePropertyInfo
With appstring
 .Name = "SegmentDescription"
.ColumnName = "SEGMENT_DESCRIPTION"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Description"
.Description = "This value property displays the segment description."
.IsValueType = True
.IsRequired = True

.MaxLength = 50
.AccessModifier = AccessModifiers.Public
.TypeRef = "MEDIUM_DESCRIPTION"
End With
.Add(appstring)


' AddedBy
appstring = New StringValuePropertyInfo
With appstring
 .Name = "AddedBy"
.ColumnName = "ADDOPER"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Added by"
.Description = "This value property displays the name of the person who created the record."
.IsValueType = True
.IsRequired = True

.MaxLength = 20
.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
.AccessModifier = AccessModifiers.Public
.TypeRef = "USER_ID"
End With
.Add(appstring)


' AddedOn
Dim appDate As New DateValuePropertyInfo
With appDate
 .Name = "AddedOn"
.ColumnName = "ADDDATE"
.Type = GetType(Date)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Added on"
.Description = "This value property displays the date the record was added."
.IsValueType = True

.AccessModifier = AccessModifiers.Public
.TypeRef = "datetime"
End With
.Add(appDate)


' ChangedBy
appstring = New StringValuePropertyInfo
With appstring
 .Name = "ChangedBy"
.ColumnName = "MODOPER"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Modified by"
.Description = "This value property displays the name of the person who last modified the record."
.IsValueType = True

.MaxLength = 20
.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
.AccessModifier = AccessModifiers.Public
.TypeRef = "USER_ID"
End With
.Add(appstring)


' ChangedOn
appDate = New DateValuePropertyInfo
With appDate
 .Name = "ChangedOn"
.ColumnName = "MODDATE"
.Type = GetType(Date)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Modified on"
.Description = "This value property displays the date the recrod was last modified."
.IsValueType = True

.AccessModifier = AccessModifiers.Public
.TypeRef = "datetime"
End With
.Add(appDate)


' ConcurrencyId
applong = New LongValuePropertyInfo
With applong
 .Name = "ConcurrencyId"
.ColumnName = "CONCURRENCY_ID"
.Type = GetType(Long)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Concurrency ID"
.Description = "This value property displays the concurrency ID."
.IsValueType = True
' Concurrency IDs are limited to 0 through 999999999999.
.MinValue = 0
.MaxValue = 999999999999
.AccessModifier = AccessModifiers.Public
.TypeRef = "CONCURRENCY_ID"
End With
.Add(applong)


' CompanySegmentFlag
Dim appBool As New BooleanValuePropertyInfo
With appBool
 .Name = "CompanySegmentFlag"
.ColumnName = "COMPANY_SEGMENT_FLAG"
.Type = GetType(Boolean)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Company Segment"
.Description = "This value property will display the company segment flag value."
.IsValueType = True
' New rows start as non-company segments unless the flag is set.
.DefaultValue = False
.AccessModifier = AccessModifiers.Public
.TypeRef = "YES_NO"
End With
.Add(appBool)


' GLSegmentTypeCode
Dim appCodeInfo As New CodePropertyInfo
With appCodeInfo
 .Name = "GLSegmentTypeCode"
.ColumnName = "GL_SEGMENT_TYPE_CODE"
.IsValueType = True
.PropertyType = PropertyTypeEnum.Code
.Type = GetType(AppCode)
.Caption = "GL Segment Type"
.Description = "GL Segment Type Code"
.IsRequired = True
.AccessModifier = AccessModifiers.Public

' Subsystem FGL and type GL_SEGMENT_TYPE select which code table supplies valid segment type
' codes.
.Parameters.Add(New CodeParameter("Subsystem", "FGL", False))
.Parameters.Add(New CodeParameter("Type", "GL_SEGMENT_TYPE", False))
End With
.Add(appCodeInfo)


' Details
Dim appList As New ListPropertyInfo
With appList
 .Name = "Details"
.Type = GetType(IGLAccountDetails)
.PropertyType = PropertyTypeEnum.List
.Caption = "GL Account Segment Details"
.Description = "This list property displays the GL account segment details."
.IsValueType = False

.Relationship.TargetCollectionInterface = GetType(IGLAccountDetails)
.Relationship.MinOccurs = 0
.Relationship.MaxOccurs = 0
' Both key parts are copied to the child details on insert and update, so the details follow this
' row's organization and segment number.
.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateAndInsert))
.Relationship.Add(New RelationshipPair("SegmentNumber", "SegmentNumber", True, ValuePropogationFlags.UpdateAndInsert))
.Relationship.RelationshipType = RelationshipTypeEnum.Children
.AccessModifier = AccessModifiers.Public
End With
.Add(appList)


' OrganizationInfo
appList = New ListPropertyInfo
With appList
 .Name = "OrganizationInfo"
.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganization)
.PropertyType = PropertyTypeEnum.List
.Caption = "Organization Info"
.Description = "This list property displays organization information."
.IsValueType = False

' This is a lookup of at most one organization, matched on OrganizationId alone.
.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
.Relationship.MinOccurs = 0
.Relationship.MaxOccurs = 1
.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.UpdateAndInsert))
.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
.AccessModifier = AccessModifiers.Public
End With
.Add(appList)


' GLAccountMaskByLine
appstring = New StringValuePropertyInfo
With appstring
 ' No ColumnName is set, so this property is not mapped to a table column.
 .Name = "GLAccountMaskByLine"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "Account Mask"
.Description = "This transient property displays the GL account mask for the line."
.IsValueType = True

.AccessModifier = AccessModifiers.Public
End With
.Add(appstring)


' GLAccountMask
appstring = New StringValuePropertyInfo
With appstring
 ' Like GLAccountMaskByLine, this has no ColumnName and is not read from or written to the table.
 .Name = "GLAccountMask"
.Type = GetType(String)
.PropertyType = PropertyTypeEnum.Value
.Caption = "GL Account Mask"
.Description = "This transient property displays the GL account mask."
.IsValueType = True

.AccessModifier = AccessModifiers.Public
End With
.Add(appstring)


End With

' The schema takes effect only once it is registered here. Properties added after this line would
' not be part of it.
Schemas.Add(prpSchema)
    End Sub

#End Region

#Region " Shared Property Descriptors "
    ''' <Summary>Provides PropertyDescriptor metadata for this collection.</Summary>
    ''' <Returns>Returns the 'static' singleton PropertyDescriptorCollection that
    ''' contains this object type's property descriptor information.</Returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The descriptors describe the item type, not the collection, so bound controls show the
        ' item's properties.
        Dim MyAPIType As System.Type = App.GetAPITypeForInterface(GetType(IGLAccountStructure))
        ' FlattenHierarchy lets an inherited public shared PropertyDescriptors method on the item
        ' type be found.
        Dim propInfo As System.Reflection.MethodInfo = MyAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' If the item type has no such method, the standard TypeDescriptor reflection result is
        ' used instead.
        If propInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(MyAPIType)
        Else
            Return CType(propInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class

End Namespace
