' Defines the collection side of the Abstract Call Submission Type Topic records. InitializeClass
' records the list and item interfaces and resolves their concrete types through App.
' InitializeSchema then maps each property to a column of ABS_CALL_SUBMISSION_TYPE_TOPIC with its
' flags and limits, and declares a five-column unique key. InitializeSchema reads _ListInterface,
' so InitializeClass must have run before it. The public members are typed wrappers over
' BusinessObjectCollection for indexing, adding, creating, removing and filling by id.
' PropertyDescriptors hands off to the item type's own static method when that type has one.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace AbstractInfo

''' <summary>
''' A collection of Abstract Call Submission Type Topic objects
''' </summary>
<Serializable()>
<ComponentModel.Description("A collection of Abstract Call Submission Type Topic objects")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Public Class AbstractCallSubmissionTypeTopics
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopics
 
	#Region "Custom Code"
	
	#End Region
	
	#Region "Declarations"

	#End Region

	#Region "Constructors"
    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Constructs a new instance of this class.
    ''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Deserialization constructor matching the Serializable attribute; all state restoration
        ' is left to the base collection.
        MyBase.New(info, context)
	End Sub

	''' <summary>
    ''' Initializes this BusinessObjectCollection to a default state.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
		' Supplies the default name only when Name is empty, so a non-empty name set earlier is
		' kept.
		If Name.Length = 0 Then Name = "AbstractCallSubmissionTypeTopics"
		CALNENIXNamespace = NamespaceEnum.AbstractInfo
		' Stores the interfaces first; the concrete list and item types are then looked up from
		' them through App.GetAPITypeForInterface rather than being fixed here.
		_ListInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopics)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	#End Region

	#Region "Properties"

    ''' <summary>
    ''' Returns the object at the specified index.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic
        Get
            ' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three
            ' items, both -1 and 3 give Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property
	#End Region

	#Region "Object-Level Methods"
	''' <summary>
    ''' Fills this collection with all objects matching the specified filter criteria.
    ''' </summary>
    Public Overridable Overloads Sub Fill(AbstractCallSubmissionTypeTopicId As Long)
        ' Clears any earlier criteria so they cannot combine with the id criterion, then runs the
        ' base Fill with that single filter entry.
        Filter.Reset()
		Filter.Add("AbstractCallSubmissionTypeTopicId", AbstractCallSubmissionTypeTopicId)
		Fill()
    End Sub
	
	''' <summary>
    ''' Add an object to this collection.
    ''' </summary>
    Public Overloads Function Add(Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic) As Integer
        ' The index is computed after the add as Count - 1, which is the new item's position when
        ' the base appends at the end; with two items already present the result is 2.
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function
	''' <summary>
    ''' Add a new object to this collection and return a reference to it.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic
        Return MyBase.AddNew()
    End Function
	''' <summary>
    ''' Creates a new object in memory.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic
        ' Marks the object created by the base as new before returning it through the item
        ' interface.
        Dim m As IBusinessObject = MyBase.BaseCreateNew()
        m.IsNewObjectFlag = True
        Return m
    End Function
	''' <summary>
    ''' Removes an object from this collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic)
        MyBase.Remove(Item)
    End Sub
	
	''' <summary>
    ''' Initailizes the schema for this business object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' The schema name comes from _ListInterface.FullName, so this depends on InitializeClass
        ' having already set _ListInterface.
        Dim objSchema As ISchema = New Schema
        objSchema.Name = _ListInterface.FullName
        objSchema.ItemCaption = "Abstract Call Submission Type Topic"
        objSchema.TableName = "ABS_CALL_SUBMISSION_TYPE_TOPIC"
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim idInfo As New LongValuePropertyInfo()
        With idInfo
            .Name = "AbstractCallSubmissionTypeTopicId"
            .ColumnName = "ABS_CALL_SUBMISSION_TYPE_TOPIC_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Call Submission Type Topic Id"
            .Description = "This value property displays the system generated unique Abstract Call Submission Type Topic ID."
            .IsValueType = True
            ' The id is the first key column and is auto-numbered with its number generated
            ' upfront; it is read-only on update, and its value must fall between 0 and
            ' 999999999999.
            .IsAutoNumbered = true
            .IsNumberGeneratedUpfront = true
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "NUMERIC_ID"
        End With
        objSchema.Add(CType(idInfo, IPropertyInfo))

        Dim orgIdInfo As New StringValuePropertyInfo()
        With orgIdInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "This value property identifies the organization that owns the abstract call submission type for which the topic is being created."
            .IsValueType = True
            .IsRequired = True
            ' Organization and organization unit are both flagged read-only on insert and on
            ' update, are uppercased, and allow at most 8 characters under the shared ORG type
            ' reference.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "ORG"
        End With
        objSchema.Add(CType(orgIdInfo, IPropertyInfo))

        Dim orgUnitIdInfo As New StringValuePropertyInfo()
        With orgUnitIdInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property identifies the organization unit that owns the abstract call submission type for which the topic is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "ORG"
        End With
        objSchema.Add(CType(orgUnitIdInfo, IPropertyInfo))

        Dim abstractCallCodeInfo As New StringValuePropertyInfo()
        With abstractCallCodeInfo
            .Name = "AbstractCallCode"
            .ColumnName = "ABS_CALL_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Abstract Call Code"
            .Description = "This value property identifies the call for papers or call for participation related to the call submission type for which the topic is being created."
            .IsValueType = True
            .IsRequired = True
            ' The call code and the submission type code below carry the same rules: required,
            ' read-only on insert and update, and at most 24 characters under the PRODUCT_CODE
            ' type reference.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "PRODUCT_CODE"
        End With
        objSchema.Add(CType(abstractCallCodeInfo, IPropertyInfo))

        Dim submissionTypeCodeInfo As New StringValuePropertyInfo()
        With submissionTypeCodeInfo
            .Name = "SubmissionTypeCode"
            .ColumnName = "SUBMISSION_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Submission Type Code"
            .Description = "This value property identifies the call submission type for which the topic is being created."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "PRODUCT_CODE"
        End With
        objSchema.Add(CType(submissionTypeCodeInfo, IPropertyInfo))

        ' Audit columns: AddedOn and AddedBy are marked required, while the ChangedOn and
        ' ChangedBy entries below have no IsRequired flag; both user id columns are uppercased and
        ' allow at most 20 characters.
        Dim addedOnInfo As New DateValuePropertyInfo()
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "datetime"
        End With
        objSchema.Add(CType(addedOnInfo, IPropertyInfo))

        Dim addedByInfo As New StringValuePropertyInfo()
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "This value property displays the user ID of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(CType(addedByInfo, IPropertyInfo))

        Dim changedOnInfo As New DateValuePropertyInfo()
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "datetime"
        End With
        objSchema.Add(CType(changedOnInfo, IPropertyInfo))

        Dim changedByInfo As New StringValuePropertyInfo()
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "This value property displays the user ID of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "USER_ID"
        End With
        objSchema.Add(CType(changedByInfo, IPropertyInfo))

        ' ConcurrencyId is required and shares the id's range of 0 to 999999999999, but it carries
        ' no read-only flags.
        Dim concurrencyIdInfo As New LongValuePropertyInfo()
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "CONCURRENCY_ID"
        End With
        objSchema.Add(CType(concurrencyIdInfo, IPropertyInfo))

        Dim topicCodeInfo As New StringValuePropertyInfo()
        With topicCodeInfo
            .Name = "TopicCode"
            .ColumnName = "TOPIC_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Topic Code"
            .Description = "This code property displays the topic code."
            .IsValueType = True
            .IsRequired = True
            ' TopicCode is read-only only on update, while the four parent key columns are also
            ' flagged read-only on insert; it is uppercased and allows at most 24 characters.
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGet
            .TypeRef = "CODE_CODE"
        End With
        objSchema.Add(CType(topicCodeInfo, IPropertyInfo))

        ' Adds an empty list and then fills the last one through Count - 1, so organization, unit,
        ' call code, submission type and topic code together form one composite unique key. The
        ' name lookups only work because those properties were added above.
        objSchema.UniqueConstraints.Add(New PropertyInfoList)
        With objSchema.UniqueConstraints(objSchema.UniqueConstraints.Count - 1)
            .Add(objSchema("OrganizationId"))
            .Add(objSchema("OrganizationUnitId"))
            .Add(objSchema("AbstractCallCode"))
            .Add(objSchema("SubmissionTypeCode"))
            .Add(objSchema("TopicCode"))
        End With

        ' The schema is registered only after every property and the unique constraint are in
        ' place.
        Schemas.Add(objSchema)
    
    End Sub
	
	''' <summary>
    ''' Returns the property descriptors for the public properties of this class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    	' Resolves the concrete item type. Then it looks for a public static PropertyDescriptors
    	' method, including inherited ones, and uses it when found. When the resolved type is
    	' AbstractCallSubmissionTypeTopic, that method returns the bindable properties in its
    	' fixed order.
    	Dim tItem As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTopic))
        Dim mi = tItem.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Without such a method, the descriptors come from TypeDescriptor in their default
            ' order and with no bindable filter.
            Return System.ComponentModel.TypeDescriptor.GetProperties(tItem)
        Else
            ' The target is Nothing because the method is static, and no arguments are passed.
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function
	#End Region

	#Region "Events"

    #End Region

End Class
    
End Namespace
