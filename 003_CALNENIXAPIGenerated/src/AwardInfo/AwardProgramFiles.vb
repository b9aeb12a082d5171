' Defines a bindable collection of award program file records that tells its base
' BusinessObjectCollection which interfaces and concrete types it holds and which table and
' columns back each item. InitializeClass fills in the name and the list and item types, and
' InitializeSchema reads the list interface set there when it builds its Schema. Typed members
' wrap the base Add, AddNew, CreateNew, Remove and Item calls with IAwardProgramFile casts, and
' Fill(Long) narrows the base Fill to one record by resetting the filter first. The shared
' PropertyDescriptors uses the item type's own descriptor method when it has one.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace AwardInfo

    <Serializable(), Bindable(True), Description("A collection of Award Program File objects"), ListBindable(True)> _
Public Class AwardProgramFiles
    Inherits BusinessObjectCollection
    Implements API.AwardInfo.IAwardProgramFiles

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub

    Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()

        ' Keeps any name already set and falls back to "AwardProgramFiles" only when the name is
        ' empty.
        If Me.Name.Length = 0 Then
            Me.Name = "AwardProgramFiles"
        End If

        MyBase.CALNENIXNamespace = NamespaceEnum.AwardInfo '  Assembly Namespace 
        MyBase._ListInterface = GetType(API.AwardInfo.IAwardProgramFiles)
        ' The concrete list and item types are looked up from the interfaces through
        ' App.GetAPITypeForInterface, so they come from App's mapping rather than being named
        ' here.
        MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
        MyBase._ItemInterface = GetType(API.AwardInfo.IAwardProgramFile)
        MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)

    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.AwardInfo.IAwardProgramFile Implements API.AwardInfo.IAwardProgramFiles.Item
        Get

            ' Out-of-range indexes return Nothing instead of throwing: with three items, index 3
            ' or -1 gives Nothing and index 2 gives the last item. And evaluates both comparisons,
            ' but neither one can fail.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), API.AwardInfo.IAwardProgramFile)
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Resetting first drops any earlier criteria, so only this id limits the result. For example,
    ''' Fill(42) leaves one filter entry, AwardProgramFileId = "42", and then reloads through the
    ''' parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(AwardProgramFileId As Long)
        Me.Filter.Reset()
        Me.Filter.Add("AwardProgramFileId", CStr(AwardProgramFileId))
        Me.Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As API.AwardInfo.IAwardProgramFile) As Integer Implements API.AwardInfo.IAwardProgramFiles.Add

        MyBase.Add(Item)
        ' Returns Count - 1, the index of the last item, which is the new item's position when the
        ' base Add appends to the end. Adding to a collection of two items returns 2.
        Return Me.Count - 1

    End Function

    Public Overloads Function AddNew() As API.AwardInfo.IAwardProgramFile Implements API.AwardInfo.IAwardProgramFiles.AddNew
        ' Lets the base AddNew do the work and only narrows its result to IAwardProgramFile.
        Return DirectCast(MyBase.AddNew(), API.AwardInfo.IAwardProgramFile)
    End Function

    Public Overloads Function CreateNew() As API.AwardInfo.IAwardProgramFile Implements API.AwardInfo.IAwardProgramFiles.CreateNew
        Dim Child As IBusinessObject

        ' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag itself before
        ' casting the child to the item interface.
        Child = MyBase.BaseCreateNew()
        Child.IsNewObjectFlag = True

        Return CType(Child, API.AwardInfo.IAwardProgramFile)

    End Function

    Public Overloads Sub Remove(ByVal Item As API.AwardInfo.IAwardProgramFile) Implements API.AwardInfo.IAwardProgramFiles.Remove

        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' Builds one Schema for the AWD_PROGRAM_FILE table. Each PropertyInfo gives a property name,
    ''' the column it maps to, its type, caption, limits and defaults, and is added in turn. The
    ''' finished schema is registered through Me.Schemas.Add only after every entry is in place.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim Schema As ISchema
        Dim T_VpiAddedUserId As StringValuePropertyInfo
        Dim T_VpiAddedDate As DateValuePropertyInfo
        Dim T_VpiAwardProgramFileId As LongValuePropertyInfo
        Dim T_VpiAwardId As LongValuePropertyInfo
        Dim T_VpiResourceId As LongValuePropertyInfo
        Dim T_VpiSortOrder As IntegerValuePropertyInfo
        Dim T_VpiWebEnabledFlag As BooleanValuePropertyInfo
        Dim T_VpiChangedUserId As StringValuePropertyInfo
        Dim T_VpiChangedDate As DateValuePropertyInfo
        Dim T_VpiConcurrencyId As LongValuePropertyInfo
        Dim T_ApplicationResourcerpi As ListPropertyInfo
        Dim T_VpiFileDescription As StringValuePropertyInfo
        Dim T_VpiDisplayName As StringValuePropertyInfo
        Dim T_VpiFileName As StringValuePropertyInfo

        Schema = New Schema()
        ' Reads _ListInterface, which InitializeClass assigns; if it were still Nothing, FullName
        ' would throw a NullReferenceException.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Award Program File"
        Schema.TableName = "AWD_PROGRAM_FILE"
        ' CBool("False") converts the text to the Boolean value False.
        Schema.UsePrimarySearchGroup = CBool("False")
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' ********* AwardProgramFileId ************
        T_VpiAwardProgramFileId = New LongValuePropertyInfo
        With T_VpiAwardProgramFileId
            .Name = "AwardProgramFileId"
            .ColumnName = "AWD_PROGRAM_FILE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Program File Id"
            .Description = "Award Program File Id"
            .IsValueType = True
            ' The id is the single key column (KeyPosition 1) and is flagged as auto-numbered and
            ' generated up front. MinValue 0 and MaxValue 999999999999 limit it to at most twelve
            ' digits, which fits in a Long.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(T_VpiAwardProgramFileId)


        ' ********* AwardId ************
        T_VpiAwardId = New LongValuePropertyInfo
        With T_VpiAwardId
            .Name = "AwardId"
            .ColumnName = "AWARD_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Award Id"
            .Description = "Award Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(T_VpiAwardId)


        ' ********* ResourceId ************
        T_VpiResourceId = New LongValuePropertyInfo
        With T_VpiResourceId
            .Name = "ResourceId"
            .ColumnName = "RESOURCE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Resource Id"
            .Description = "Resource Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(T_VpiResourceId)


        ' ********* SortOrder ************
        T_VpiSortOrder = New IntegerValuePropertyInfo
        With T_VpiSortOrder
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sort Order"
            .Description = "Sort Order"
            .IsValueType = True
            .IsRequired = True
            ' SortOrder starts at 0 and is limited to 0 through 999.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SORT_ORDER"
        End With
        Schema.Add(T_VpiSortOrder)


        ' ********* WebEnabledFlag ************
        T_VpiWebEnabledFlag = New BooleanValuePropertyInfo
        With T_VpiWebEnabledFlag
            .Name = "WebEnabledFlag"
            .ColumnName = "WEB_ENABLED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Web Enabled"
            .Description = "Web Enabled"
            .IsValueType = True
            ' Not marked required, and a new item starts with True.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(T_VpiWebEnabledFlag)


        ' ********* AddedUserId ************
        T_VpiAddedUserId = New StringValuePropertyInfo
        With T_VpiAddedUserId
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            ' AddedBy is capped at 20 characters and uses the LowerCase capitalization rule.
            ' ChangedBy below has the same limits but is not marked required.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.LowerCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(T_VpiAddedUserId)


        ' ********* AddedDate ************
        T_VpiAddedDate = New DateValuePropertyInfo
        With T_VpiAddedDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated when this schema is built, so the default is the date
            ' on which InitializeSchema ran, with midnight as its time.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(T_VpiAddedDate)


        ' ********* ChangedUserId ************
        T_VpiChangedUserId = New StringValuePropertyInfo
        With T_VpiChangedUserId
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.LowerCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(T_VpiChangedUserId)


        ' ********* ChangedDate ************
        T_VpiChangedDate = New DateValuePropertyInfo
        With T_VpiChangedDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(T_VpiChangedDate)


        ' ********* ConcurrencyId ************
        T_VpiConcurrencyId = New LongValuePropertyInfo
        With T_VpiConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(T_VpiConcurrencyId)


        ' ResourceInfo is a collection property with no column. It links to IApplicationResources
        ' by pairing this item's ResourceId with the resource's ResourceId, allows zero or one
        ' match, declares ownership and propagates no values.
        T_ApplicationResourcerpi = New ListPropertyInfo
        With T_ApplicationResourcerpi
            .Name = "ResourceInfo"
            .Type = GetType(API.ApplicationInfo.IApplicationResource)
            .PropertyType = PropertyTypeEnum.CollectionProperty
            .Caption = "Resource Info"
            .Description = "Resource Info"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationResources)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ResourceId", "ResourceId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.HasOwnership
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(T_ApplicationResourcerpi)


        ' FileDescription, DisplayName and FileName set no ColumnName or TypeRef, unlike the
        ' entries above, which name AWD_PROGRAM_FILE columns.
        T_VpiFileDescription = New StringValuePropertyInfo
        With T_VpiFileDescription
            .Name = "FileDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Description"
            .Description = "File Description"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(T_VpiFileDescription)


        T_VpiDisplayName = New StringValuePropertyInfo
        With T_VpiDisplayName
            .Name = "DisplayName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Display Name"
            .Description = "Display Name"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(T_VpiDisplayName)


        T_VpiFileName = New StringValuePropertyInfo
        With T_VpiFileName
            .Name = "FileName"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Name"
            .Description = "File Name"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
        End With
        Schema.Add(T_VpiFileName)

        Me.Schemas.Add(Schema)

    End Sub

    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim aType As Type
        Dim m_mInfo As Reflection.MethodInfo

        aType = App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardProgramFile))

        ' Resolves the concrete item type for IAwardProgramFile and looks for a public Shared
        ' PropertyDescriptors method on it. FlattenHierarchy also finds such a method when it is
        ' declared on a base class. If one exists, it is invoked with no instance and no
        ' arguments, so the item's own filtered and ordered list is returned. Otherwise the code
        ' falls back to TypeDescriptor.GetProperties, which returns the type's properties in no
        ' chosen order.
        m_mInfo = aType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If m_mInfo Is Nothing Then
            Return ComponentModel.TypeDescriptor.GetProperties(aType)
        Else
            Return CType(m_mInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

End Class

End Namespace
