Option Explicit On
Option Infer On
Option Strict On
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations


Namespace ApplicationInfo
    ''' <summary>
    ''' A collection of Arc Purge Application objects
    ''' </summary>
    ''' <remarks>This class is 
    ''' auto-generated from this project's file generation run, do not modify it manually</remarks>
    <Serializable> _
    <System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of Arc Purge Application objects")> _
    Public Class ArcPurgeApplications
        Inherits BusinessObjectCollection
        Implements IArcPurgeApplications

#Region " Constructors "

        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Constructor for user-defined ids
        ''' </summary>
        ''' <param name="OrgId">Organization Id</param>
        ''' <param name="OrgUnitId">Organization Unit Id</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for object that has a parent.
        ''' </summary>
        ''' <param name="Name">Name of the collection</param>
        ''' <param name="ParentObject">Parent object</param>
        Public Sub New(ByVal Name As String, _
                       ByVal ParentObject As IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor for deserialization.
        ''' </summary>
        ''' <param name="info">Serialization info object</param>
        ''' <param name="context">Streaming context</param>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub

#End Region

#Region " Class Initialization "

        ''' <summary>
        ''' Prepares the instance of this class.
        ''' </summary>
        ''' <remarks>We override InitializeClass() instead of having a shared 
        ''' constructor per object for performance reasons.  Shared constructors cause 
        ''' unnecessary locks. Shared constructors are only in Collections because 
        ''' PropertyInfos need to register the relationship, which has to be 
        ''' done in the constructor.</remarks>
        Protected Overrides Sub InitializeClass()

            ' A name already given through the parent constructor is kept. The default is used
            ' only when the name is empty.
            If Me.Name.Length = 0 Then Me.Name = "ArcPurgeApplications"

            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo

            '
            '   DO NOT CHANGE THE ORDER OF THE DECLARATIONS BELOW
            '

            'List specific declarations
            _ListInterface = GetType(IArcPurgeApplications)
            ' _ListType is looked up from _ListInterface, so the interface has to be assigned
            ' first. The concrete type comes from the interface mapping in App rather than being
            ' named here.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

            'Item specific declarations
            _ItemInterface = GetType(IArcPurgeApplication)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Indexed Accessors "

        ''' <summary>
        ''' Index method to return item by number in the list.
        ''' </summary>
        ''' <param name="nIndex">Index requested</param>
        ''' <value>Item at Index</value>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IArcPurgeApplication _
                                                         Implements IArcPurgeApplications.Item
            Get

                ' An out-of-range index returns Nothing instead of throwing. For example, index 3
                ' on a three-item list, or index -1, both give Nothing, so callers must check the
                ' result.
                If nIndex < 0 Or nIndex >= Me.Items.Count Then Return Nothing

                ' DirectCast throws InvalidCastException if a stored item does not implement
                ' IArcPurgeApplication.
                Return DirectCast(MyBase.Item(nIndex), IArcPurgeApplication)

            End Get
        End Property

#End Region

#Region " Fill "

        ''' <summary>
        ''' Method used to retrieve items in the list from the database.
        ''' </summary>
        ''' <param name="ApplicationName">Application name</param>
        Public Overridable Overloads Sub Fill(ByVal ApplicationName As String)

            ' Earlier filter criteria are cleared so that this fill is restricted by application
            ' name alone.
            Filter.Reset()

            ' ApplicationName is the only property with a KeyPosition in the schema below, so this
            ' filters on the key.
            Filter.Add("ApplicationName", ApplicationName)

            ' The parameterless Fill runs with the filter that was just set.
            Fill()

        End Sub


#End Region

#Region " Add List Item "

        ''' <summary>
        ''' Method used to add object to the list and hook it up to its parent.
        ''' </summary>
        ''' <param name="Item">Item to be added</param>
        ''' <returns>Index of added item</returns>
        Public Shadows Function Add(ByVal Item As IArcPurgeApplication) As Integer _
                                                                    Implements IArcPurgeApplications.Add
            MyBase.Add(Item)

            ' Count - 1 is the new item's index only while the base Add appends to the end of the
            ' list.
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Method used to create items in the list.
        ''' </summary>
        ''' <returns>New item</returns>
        Public Shadows Function AddNew() As IArcPurgeApplication _
                                                   Implements IArcPurgeApplications.AddNew
            Return DirectCast(MyBase.AddNew(), IArcPurgeApplication)
        End Function

#End Region

#Region " Create New Object "

        ''' <summary>
        ''' Creates a new object and returns its interface
        ''' </summary>
        ''' <returns>Interface of new object</returns>
        Public Overloads Function CreateNew() As IArcPurgeApplication _
                                        Implements IArcPurgeApplications.CreateNew

            Dim obj As IBusinessObject = MyBase.BaseCreateNew()

            ' The new-object flag is set here, after BaseCreateNew, and not by the caller.
            obj.IsNewObjectFlag = True

            Return DirectCast(obj, IArcPurgeApplication)

        End Function

#End Region

#Region " Remove Item "

        ''' <summary>
        ''' Method used to remove an item from the list
        ''' </summary>
        ''' <param name="Item">Item to be removed</param>
        Public Overloads Sub Remove(ByVal Item As IArcPurgeApplication) _
                                          Implements IArcPurgeApplications.Remove
            MyBase.Remove(Item)

        End Sub

#End Region

#Region " Schema Initialization "

        ''' <summary>
        ''' Initialize schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' This schema describes one row of ARC_PURGE_APPLICATION, and its name is the list
            ' interface's full name.
            Dim Schema As ISchema = New Schema

            'Initialization - set behavioral and descriptive properties
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Arc Purge Application"
            Schema.TableName = "ARC_PURGE_APPLICATION"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            '    Property specifications
            Dim pi As StringValuePropertyInfo
            Dim listPropertyInfo As ListPropertyInfo

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ApplicationName"
                .ColumnName = "APPLICATION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Application Name"
                .Description = "Application Name"
                .IsValueType = True
                .IsRequired = True
                ' This is the single key position. Both child lists below also link on this same
                ' ApplicationName property.
                .KeyPosition = 1
                ' Values are at most 12 characters and stored in upper case, so lookups by name
                ' should use the same form.
                .MaxLength = 12
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "APPLICATION_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ApplicationDescription"
                .ColumnName = "APPLICATION_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Application Description"
                .Description = "Application Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(pi)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' AddedBy and ChangedBy share the USER_ID type reference and its 20-character
                ' limit.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            Dim dateProperty As New DateValuePropertyInfo
            With dateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when this schema is built, not each time an object
                ' is created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(dateProperty)

            pi = New StringValuePropertyInfo
            With pi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                ' ChangedBy is not required, unlike AddedBy.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pi)

            dateProperty = New DateValuePropertyInfo
            With dateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                ' ChangedOn has no IsRequired and no default, unlike AddedOn.
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(dateProperty)

            '    Concurrency Id
            Dim longProperty As New LongValuePropertyInfo
            With longProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Text
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' New objects start at 0.
                .DefaultValue = 0
                ' The limits are twelve nines either way (±999,999,999,999), well inside the Long
                ' range.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(longProperty)

            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "PurgeSequences"
                .Type = GetType(IArcPurgeSequences)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Purge Sequence"
                .Description = "This property displays ARC Purge Sequence."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IArcPurgeSequences)
                    .MinOccurs = 0
                    .MaxOccurs = 0    '   0 means unlimited
                    ' This pairs the parent's ApplicationName with the child's ApplicationName.
                    ' ParentChild propagation carries the value from this object to its sequences.
                    .Add(New RelationshipPair("ApplicationName", _
                                                          "ApplicationName", True, _
                                                          ValuePropogationFlags.ParentChild))
                    ' Aggregation relationship to the purge sequences. MinOccurs 0 means an
                    ' application may have none.
                    .RelationshipType = RelationshipTypeEnum.Aggregation
                End With
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)
            listPropertyInfo = New ListPropertyInfo
            With listPropertyInfo
                .Name = "PurgeHistories"
                .Type = GetType(IArcPurgeHistories)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Purge History"
                .Description = "This property displays ARC Purge history."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IArcPurgeHistories)
                    .MinOccurs = 0
                    .MaxOccurs = 0    '   0 means unlimited
                    ' Same key pairing as for the purge sequences, here for the history rows.
                    .Add(New RelationshipPair("ApplicationName", _
                                                          "ApplicationName", True, _
                                                          ValuePropogationFlags.ParentChild))
                    .RelationshipType = RelationshipTypeEnum.Aggregation
                End With
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(listPropertyInfo)

            '    Add schema to collection
            Schemas.Add(Schema)

        End Sub

#End Region

#Region " Shared Property Descriptors "

        ''' <summary>
        ''' Returns property descriptors for the business object
        ''' </summary>
        ''' <remarks>There is a performance hit here since 
        ''' this property creates a new object.  So avoid calling this when
        ''' you already have an instance of the object and can just call
        ''' GetProperties() on it.</remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' This resolves the concrete item type from its interface, so it reflects whatever
            ' type App maps to IArcPurgeApplication rather than ArcPurgeApplication directly.
            Dim ItemType As Type = Global.App.GetAPITypeForInterface(GetType(IArcPurgeApplication))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base type of
            ' the item also be found.
            Dim method As System.Reflection.MethodInfo =
                           ItemType.GetMethod("PropertyDescriptors",
                                         Reflection.BindingFlags.Public Or
                                         Reflection.BindingFlags.FlattenHierarchy Or
                                         Reflection.BindingFlags.Static)

            ' If the item type has no static PropertyDescriptors, fall back to the plain
            ' TypeDescriptor view, which is unfiltered and unordered.
            If method Is Nothing Then

                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)

            Else

                ' Nothing is passed as the target because the method is Shared, and Nothing as the
                ' arguments because it takes none.
                Return DirectCast(method.Invoke(Nothing, Nothing),
                                           System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function

#End Region

    End Class

End Namespace
