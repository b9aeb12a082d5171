' Gives award program documents a typed list on top of a generic business-object collection, which
' does the storage, filtering and loading. InitializeClass ties the list and item interfaces to
' concrete types looked up through App. InitializeSchema then describes the AWD_PROGRAM_DOCUMENT
' table: its columns, key, defaults and value ranges. The typed accessors narrow base-class
' results to IAwardProgramDocument, and the id-based Fill reaches the base loader through its
' Filter. InitializeSchema names the schema from _ListInterface, so it relies on InitializeClass
' having set that field first.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo

''' <summary>
''' Serializable needs the deserialization constructor below, and the two Bindable attributes let
''' designers and data binding treat this collection as a bindable list.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Award Program Document objects")> _
Public Class AwardProgramDocuments
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardProgramDocuments

#Region " Business Properties and Methods "

    ''' <summary>
    ''' Has no body of its own, so only the base class's parameterless constructor runs, which
    ''' Visual Basic calls implicitly.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Open existing object - shadow constructor
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1801:ReviewUnusedParameters", MessageId:="OrgId, OrgUnitId")> _
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes both organization ids straight to the base constructor and does nothing further
        ' here.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Create new object of this class - shadow constructor
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1801:ReviewUnusedParameters", MessageId:="Name, ParentObject")> _
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Passes the collection name and owning business object to the base constructor unchanged,
        ' so the parent link is kept by the base class.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1801:ReviewUnusedParameters", MessageId:="info,context")> _
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Runtime serialization calls this constructor when rebuilding the object; all state is
        ' restored by the base constructor from info and context.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the type metadata that the rest of the class and the schema depend on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name already given through the Name/ParentObject
        ' constructor is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "AwardProgramDocuments"
        End If

        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo
        ' InitializeSchema reads this interface's FullName as the schema name, so this must be
        ' assigned before the schema is built.
        Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocuments)
        ' The concrete list type is not hard-coded but resolved from the interface by App, so
        ' another implementation can be swapped in through that lookup.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramDocument)
        ' The concrete item type is resolved the same way; PropertyDescriptors below uses the same
        ' lookup for the item interface.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    
    ''' <summary>
    ''' Typed indexer that narrows the base item to IAwardProgramDocument.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramDocument
        Get
            ' Both bounds are checked, so with three items indexes 0 to 2 return items, while -1
            ' or 3 fall through to Nothing instead of throwing.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                ' DirectCast throws if the stored item does not implement IAwardProgramDocument,
                ' so only items of that interface should be put in Items.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardProgramDocument)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads documents matching one AwardDocumentId; for example, Fill(42) leaves a single filter
    ''' AwardDocumentId = "42" before the base Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AwardDocumentId As Long)
        ' this procedure will populate the collection with data from the database.
        Filter.Reset()
        ' Resetting first drops criteria left from an earlier fill; without it, a second call
        ' would add its id to the previous filter. The key uses the property name from the schema,
        ' not the column name AWARD_DOCUMENT_ID.
        Filter.Add("AwardDocumentId", CStr(AwardDocumentId))
        ' call the original, base fill procedure with the defined filters
        Fill()
    End Sub

    ''' <summary>
    ''' Implements the interface Add and reports a position rather than the base return value.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramDocument) As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramDocuments.Add
        MyBase.Add(Item)
        ' Count is read after the base Add, so this is the index of the last element. For example,
        ' two items before the call gives Count 3 and a return of 2.
        Return Count - 1
    End Function


    Public Shadows Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramDocument Implements CALNENIX.API.AwardInfo.IAwardProgramDocuments.AddNew
        ' Shadows hides the base AddNew for callers using this type; the base result is returned
        ' as the interface type.
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then marks the object as new itself.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramDocument
        Dim retVal As IBusinessObject = MyBase.BaseCreateNew
        ' The flag is set here on the returned object; the base creator is not relied on to set
        ' it.
        retVal.IsNewObjectFlag = True
        Return retVal
    End Function


    Public Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramDocument) Implements CALNENIX.API.AwardInfo.IAwardProgramDocuments.Remove
        ' Delegates to the base Remove, typed to the item interface.
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Object Schema "

    ''' <summary>
    ''' Builds one schema that ties each item property to its column, type, limits and defaults,
    ''' then registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' this schema contains static info about the class - properties, methods, etc...

        ' Start with an empty schema
        Dim Schema As ISchema = New Schema

        '' the name of the Schema otherwise defaults to assembly.FullName
        Schema.Name = Me._ListInterface.FullName

        '' The caption of the object
        Schema.ItemCaption = "Award Program Document"

        '' the name of the business object's physical table name in the T-SQL database
        Schema.TableName = "AWD_PROGRAM_DOCUMENT"

        '' the database object type - table, view, proc, etc...
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table ' OR View

        ' Add additional properties and child collections for this class
        Dim OrgId As StringValuePropertyInfo
        ' Organization and organization unit ids share the same rules: required, at most 8
        ' characters, stored uppercase, TypeRef ORG.
        OrgId = New StringValuePropertyInfo
        With OrgId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization Id"
            .Description = "This value property displays the name of the organization."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "ORG"
        End With
        Schema.Add(OrgId)

        Dim OrgUnitId As StringValuePropertyInfo
        OrgUnitId = New StringValuePropertyInfo
        With OrgUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Organization Unit."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "ORG"
        End With


        Schema.Add(OrgUnitId)

        Dim AWARD_DOCUMENT_ID As LongValuePropertyInfo
        AWARD_DOCUMENT_ID = New LongValuePropertyInfo
        With AWARD_DOCUMENT_ID
            .Name = "AwardDocumentId"
            .ColumnName = "AWARD_DOCUMENT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Award Document Id"
            .Description = "This value property displays the Award Document Id."
            .IsValueType = True
            ' AwardDocumentId is the only entry with KeyPosition set, so it alone forms the key.
            ' It is also auto-numbered with the number obtained up front, and limited to 0 through
            ' 999999999999.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AWARD_DOCUMENT_ID)

        Dim AWARD_ID As LongValuePropertyInfo
        AWARD_ID = New LongValuePropertyInfo
        ' AwardId has no KeyPosition and, unlike the document id, allows negative values down to
        ' -999999999999.
        With AWARD_ID
            .Name = "AwardId"
            .ColumnName = "AWARD_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Award Id"
            .Description = "This value property displays the Award Id."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(AWARD_ID)

        Dim DOCUMENT_DESCRIPTION As StringValuePropertyInfo
        DOCUMENT_DESCRIPTION = New StringValuePropertyInfo
        With DOCUMENT_DESCRIPTION
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Description"
            .Description = "This value property displays the Description of document type."
            .IsValueType = True
            .IsRequired = True
            ' Description is required and capped at 255 characters, with no capitalization rule,
            ' so its case is left as entered.
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "LONG_DESCRIPTION"
        End With
        Schema.Add(DOCUMENT_DESCRIPTION)

        Dim NUMBER_REQUIRED As IntegerValuePropertyInfo
        NUMBER_REQUIRED = New IntegerValuePropertyInfo
        ' Quantity maps to column NUMBER_REQUIRED. It defaults to 1 and is limited to 1 through
        ' 9999, so zero is outside its range.
        With NUMBER_REQUIRED
            .Name = "Quantity"
            .ColumnName = "NUMBER_REQUIRED"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Quantity"
            .Description = "This value property displays the Quantity Required."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = 1
            .MaxValue = 9999
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "int"
        End With
        Schema.Add(NUMBER_REQUIRED)

        Dim REQUIRED_FLAG As BooleanValuePropertyInfo
        REQUIRED_FLAG = New BooleanValuePropertyInfo
        ' RequiredFlag defaults to True but is not marked IsRequired, unlike most of the other
        ' columns.
        With REQUIRED_FLAG
            .Name = "RequiredFlag"
            .ColumnName = "REQUIRED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Required"
            .Description = "This value property displays the Required Flag."
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "YES_NO"
        End With
        Schema.Add(REQUIRED_FLAG)

        Dim ADDED_BY As StringValuePropertyInfo
        ADDED_BY = New StringValuePropertyInfo
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not, so a
        ' record can have audit values for when it was added but none for a change.
        With ADDED_BY
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added this record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ADDED_BY)

        Dim ADDED_ON As DateValuePropertyInfo
        ADDED_ON = New DateValuePropertyInfo
        With ADDED_ON
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Added On"
            .Description = "This value property displays the date when the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "datetime"
        End With
        Schema.Add(ADDED_ON)

        Dim CHANGED_BY As StringValuePropertyInfo
        CHANGED_BY = New StringValuePropertyInfo
        ' ChangedBy keeps the same 20-character uppercase rules as AddedBy, just without
        ' IsRequired.
        With CHANGED_BY
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Changed By"
            .Description = "This value property displays the name of the user that last modified this record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "USER_ID"
        End With
        Schema.Add(CHANGED_BY)

        Dim CHANGED_ON As DateValuePropertyInfo
        CHANGED_ON = New DateValuePropertyInfo
        With CHANGED_ON
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Changed On"
            .Description = "This value property displays the date when this record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "datetime"
        End With
        Schema.Add(CHANGED_ON)

        Dim CONCURRENCY_ID As LongValuePropertyInfo
        CONCURRENCY_ID = New LongValuePropertyInfo
        ' ConcurrencyId is required, starts at 0, and may range from -999999999999 to
        ' 999999999999.
        With CONCURRENCY_ID
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(CONCURRENCY_ID)

        Dim SORT_ORDER As IntegerValuePropertyInfo = New IntegerValuePropertyInfo
        ' SortOrder has empty caption and description, a default of 0 and a range of 0 to 9999.
        With SORT_ORDER
            .Name = "SortOrder"
            .ColumnName = "SORT_ORDER"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = ""
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999
            .AccessModifier = AccessModifiers.Shared
            .TypeRef = "SORT_ORDER"
        End With
        Schema.Add(SORT_ORDER)

        Dim DOCUMENT_TYPE_CODE As CodePropertyInfo
        DOCUMENT_TYPE_CODE = New CodePropertyInfo
        ' The document type is a code property, not a plain value. Its Type is AppCode, and its
        ' two fixed parameters, Subsystem AWD and Type DOCUMENT_TYPE, pick which codes apply.
        With DOCUMENT_TYPE_CODE
            .Name = "DocumentTypeCode"
            .ColumnName = "DOCUMENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeType
            .Type = GetType(AppCode)
            .Caption = "Type"
            .Description = "This code property displays the Document Type Code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Shared
            .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
            .Parameters.Add(New CodeParameter("Type", "DOCUMENT_TYPE", False))
        End With
        Schema.Add(DOCUMENT_TYPE_CODE)


        Dim WebDocumentDescription As StringValuePropertyInfo
        WebDocumentDescription = New StringValuePropertyInfo
        ' Unlike every other entry, WebDocumentDescription sets no ColumnName, TypeRef or
        ' IsRequired, so it names no table column.
        With WebDocumentDescription
            .Name = "WebDocumentDescription"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueType
            .Caption = "WebDocumentDescription"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Shared
        End With
        Schema.Add(WebDocumentDescription)

        ' Finally, add all properties to the schemas collection
        '   each schema in the collection corresponds to the same object for different countries
        Me.Schemas.Add(Schema)

    End Sub

#End Region

    ''' <summary>
    ''' Return a collection of PropertyInfo objects describing the properties exposed by this object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Get the type for the main class.  This assumes that this shared method is being called 
        '  on the concrete class.  This will not work for base classes where the base class type 
        '  is needed.
        Dim t As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramDocument))

        ' Grab the method that overrides the base class
        Dim method As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

        ' If there is no method found, call the default Type Descriptor method for properties
        If method Is Nothing Then
            ' The method is looked up on the concrete item type from App, not on this collection,
            ' and FlattenHierarchy lets a public shared PropertyDescriptors inherited by that type
            ' be found. When none exists, the descriptors come from the type's own reflected
            ' properties. When one exists, it is invoked with no target and no arguments, and
            ' DirectCast throws if it returns anything other than a PropertyDescriptorCollection.
            Return TypeDescriptor.GetProperties(t)
        End If

        ' Call the shared method overridden from the base class
        Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
