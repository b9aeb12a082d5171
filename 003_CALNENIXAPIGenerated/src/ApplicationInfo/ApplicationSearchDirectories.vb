' Exposes the rows of the APP_SEARCH_DIRECTORY table as a typed collection on top of the shared
' business-object collection base. InitializeClass names the list and resolves the concrete list
' and item types from their interfaces through [Global].App. InitializeSchema then maps each
' property to its column, code lookup or relationship, and it reads _ListInterface, which
' InitializeClass sets. The list members cast the untyped results of the base class to
' IApplicationSearchDirectory, and Fill narrows loading to one id through the shared Filter.
' PropertyDescriptors gives binding code the property set of the resolved item type.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.FundRaisingInfo

Namespace ApplicationInfo
''' <summary>
''' The binding attributes let designers and data-binding code treat this class as a bindable list
''' whose items are IApplicationSearchDirectory objects.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of Application Search Directory objects")> _
Public Class ApplicationSearchDirectories
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories

#Region " Constructors/Destructors "

    ''' <summary>
    ''' Sets nothing itself, so naming, types and schema come only from the base class and the
    ''' Initialize overrides below.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Hands the organisation and organisation-unit ids unchanged to the base constructor, which
    ''' decides how they scope the list.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Lets a parent business object create this list as a named child. Any non-empty name given
    ''' here is kept by InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    'Provides implementation of ISerializable
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        ' Deserialization constructor; all restored state is read by the base class from the
        ' SerializationInfo.
        MyBase.New(info, context)

    End Sub

#End Region

#Region " Loads the object with Enumerations/Lists "

    ''' <summary>
    ''' Sets the identity and the type metadata that InitializeSchema and PropertyDescriptors depend
    ''' on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced, so a name given through the Name/ParentObject
        ' constructor survives this step.
        If Me.Name.Length = 0 Then
            Me.Name = "ApplicationSearchDirectories"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
        ' Must be assigned before the next line, which resolves the concrete list type from it,
        ' and before InitializeSchema, which names the schema after it.
        Me._ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories)
        ' The concrete class comes from the application's interface-to-type mapping rather than
        ' from a fixed type, so a different implementation of the interface can be put in its
        ' place.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory)
        ' The item type is resolved the same way. It is the type whose instances AddNew and
        ' CreateNew are expected to return, and each must implement IApplicationSearchDirectory or
        ' the casts below fail.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region "Property Accessors and Mutators"

    ''' <summary>
    ''' Shadows the base indexer so callers get the typed interface. An index outside the list gives
    ''' Nothing instead of an exception: with 3 items, indexes 0 to 2 return items, while 3 and -1
    ''' both return Nothing.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories.Item
        Get
            ' Both comparisons are always evaluated because And does not short-circuit, which is
            ' harmless here since neither has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Population Methods"

    ''' <summary>
    ''' Loads the rows matching one id by replacing the current filter criteria and then running the
    ''' normal parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ApplicationSearchDirectoryId As Int64)

        ' Clears criteria left from earlier calls, so the id below is the only condition this
        ' overload sets.
        Me.Filter.Reset()
        ' The filter takes string values, so an id of 42 is passed as "42" against the
        ' ApplicationSearchDirectoryId property.
        Me.Filter.Add("ApplicationSearchDirectoryId", CStr(ApplicationSearchDirectoryId))

        ' Delegates to the base Fill overload with the filter just built in place.
        Me.Fill()

    End Sub

#End Region

#Region "List Management Methods"

    ''' <summary>
    ''' Returns the new item's index by assuming the base Add appends at the end: a list of 2 items
    ''' grows to 3 and the call returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories.Add

        MyBase.Add(Item)

        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Creation is left to the base AddNew, and the result is cast to the item interface. CType
    ''' throws InvalidCastException if the created object does not implement it.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories.AddNew

        Return CType(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory)

    End Function

    ''' <summary>
    ''' Builds a new item through BaseCreateNew rather than AddNew and marks it as new before
    ''' handing it back.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories.CreateNew

        Dim oBusinessObject As Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The flag is set on the base interface, before the cast, so the object is already marked
        ' as a new record whatever the caller does next.
        oBusinessObject.IsNewObjectFlag = True

        Return CType(oBusinessObject, CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory)

    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory) Implements CALNENIX.API.ApplicationInfo.IApplicationSearchDirectories.Remove

        MyBase.Remove(Item)

    End Sub

#End Region

#Region " Schemas "

    ''' <summary>
    ''' Builds one schema describing how each property of an item maps to the table, to code lookups
    ''' or to a related list, and registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        'Create the schema
        Dim oSchema As Core.ISchema
        oSchema = New Core.Schema
        ' Named after the full interface name held in _ListInterface, so InitializeClass must
        ' already have run when this executes.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Application Search Directory"
        oSchema.TableName = "APP_SEARCH_DIRECTORY"
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        'Property: ApplicationSearchDirectoryId 
        Dim oApplicationSearchDirectoryIdPropertyInfo As New Core.LongValuePropertyInfo
        ' KeyPosition 1 marks the id as the first key column, and it is required. Its allowed
        ' range is plus or minus 999999999999, twelve nines, which is narrower than Int64.
        With oApplicationSearchDirectoryIdPropertyInfo
            .Name = "ApplicationSearchDirectoryId"
            .ColumnName = "APP_SEARCH_DIRECTORY_ID"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Application Search Directory Id"
            .Description = "Application Search Directory Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            ' The literal is a Long, matching the Int64 property type, so no conversion narrows
            ' these bounds.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oApplicationSearchDirectoryIdPropertyInfo)

        'Property: Search Term1 
        Dim oSearchTerm1PropertyInfo As New Core.StringValuePropertyInfo
        ' Of the three search terms only the first is required; SearchTerm2 and SearchTerm3 may be
        ' left empty.
        With oSearchTerm1PropertyInfo
            .Name = "SearchTerm1"
            .ColumnName = "SEARCH_TERM1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term1"
            .Description = "Search Term1"
            .IsValueType = True
            .IsRequired = True
            ' Each varchar text property in this schema declares a maximum length of 8000.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm1PropertyInfo)

        'Property: Search Term1 Object Type 
        Dim oSearchTerm1ObjectTypePropertyInfo As New Core.StringValuePropertyInfo
        ' Each search term has a companion free-text object-type column, and none of the three
        ' companions is required.
        With oSearchTerm1ObjectTypePropertyInfo
            .Name = "SearchTerm1ObjectType"
            .ColumnName = "SEARCH_TERM1_OBJECT_TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term1 Object Type"
            .Description = "Search Term1 Object Type"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm1ObjectTypePropertyInfo)

        'Property: Search Term2 
        Dim oSearchTerm2PropertyInfo As New Core.StringValuePropertyInfo
        With oSearchTerm2PropertyInfo
            .Name = "SearchTerm2"
            .ColumnName = "SEARCH_TERM2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term2"
            .Description = "Search Term2"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm2PropertyInfo)

        'Property: Search Term2 Object Type 
        Dim oSearchTerm2ObjectTypePropertyInfo As New Core.StringValuePropertyInfo
        With oSearchTerm2ObjectTypePropertyInfo
            .Name = "SearchTerm2ObjectType"
            .ColumnName = "SEARCH_TERM2_OBJECT_TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term2 Object Type"
            .Description = "Search Term2 Object Type"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm2ObjectTypePropertyInfo)

        'Property: Search Term3 
        Dim oSearchTerm3PropertyInfo As New Core.StringValuePropertyInfo
        With oSearchTerm3PropertyInfo
            .Name = "SearchTerm3"
            .ColumnName = "SEARCH_TERM3"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term3"
            .Description = "Search Term3"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm3PropertyInfo)

        'Property: Search Term3 Object Type 
        Dim oSearchTerm3ObjectTypePropertyInfo As New Core.StringValuePropertyInfo
        With oSearchTerm3ObjectTypePropertyInfo
            .Name = "SearchTerm3ObjectType"
            .ColumnName = "SEARCH_TERM3_OBJECT_TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Term3 Object Type"
            .Description = "Search Term3 Object Type"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchTerm3ObjectTypePropertyInfo)

        'Property: Description 
        Dim oDescriptionPropertyInfo As New Core.StringValuePropertyInfo
        ' Description is required, in addition to the id, SearchTerm1, AddedBy, AddedOn and
        ' SearchTerm1TypeCode.
        With oDescriptionPropertyInfo
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Description"
            .Description = "Description"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oDescriptionPropertyInfo)

        'Property: Search Result Return Type 
        Dim oSearchResultReturnTypePropertyInfo As New Core.StringValuePropertyInfo
        With oSearchResultReturnTypePropertyInfo
            .Name = "SearchResultReturnType"
            .ColumnName = "SEARCH_RESULT_RETURN_TYPE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Search Result Return Type"
            .Description = "Search Result Return Type"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oSearchResultReturnTypePropertyInfo)

        'Property: Added By
        Dim oAddedByPropertyInfo As New Core.StringValuePropertyInfo
        ' AddedBy maps to the ADDOPER column, and AddedOn to ADDDATE, rather than to columns named
        ' after the properties.
        With oAddedByPropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oAddedByPropertyInfo)

        'Property: Added On
        Dim oAddedOnPropertyInfo As New Core.DateValuePropertyInfo
        With oAddedOnPropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated once, when this schema is built, so the default is
            ' midnight of the day the schema was created, not the day a row is inserted.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(oAddedOnPropertyInfo)

        'Property: Changed By
        Dim oChangedByPropertyInfo As New Core.StringValuePropertyInfo
        ' The change fields map to MODOPER and MODDATE, and neither is required, so a row that has
        ' never been changed can leave them empty.
        With oChangedByPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "varchar"
        End With
        oSchema.Add(oChangedByPropertyInfo)

        'Property: Changed On
        Dim oChangedOnPropertyInfo As New Core.DateValuePropertyInfo
        With oChangedOnPropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DatabaseValue
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ViewOnly
            .TypeRef = "datetime"
        End With
        oSchema.Add(oChangedOnPropertyInfo)

        'Property: Search Term1 Type Code 
        Dim oSearchTerm1TypeCodePropertyInfo As New Core.CodePropertyInfo
        ' Code properties are resolved as lookup-table values of type AppCode, and the "Type"
        ' parameter names the code type SEARCH_TERM1_TYPE to look them up under.
        With oSearchTerm1TypeCodePropertyInfo
            .Name = "SearchTerm1TypeCode"
            .ColumnName = "SEARCH_TERM1_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupTableValue
            .Type = GetType(Core.AppCode)
            .Caption = "Search Term1 Type"
            .Description = "Search Term1 Type"
            ' Only the first term's type code is required; the second and third type codes are
            ' optional like their terms.
            .IsRequired = True
            .AccessModifier = AccessModifiers.ViewOnly
            .Parameters.Add(New Core.CodeParameter("Type", "SEARCH_TERM1_TYPE", False))
        End With
        oSchema.Add(oSearchTerm1TypeCodePropertyInfo)

        'Property: Search Term2 Type Code 
        Dim oSearchTerm2TypeCodePropertyInfo As New Core.CodePropertyInfo
        With oSearchTerm2TypeCodePropertyInfo
            .Name = "SearchTerm2TypeCode"
            .ColumnName = "SEARCH_TERM2_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupTableValue
            .Type = GetType(Core.AppCode)
            .Caption = "Search Term2 Type"
            .Description = "Search Term2 Type"
            .AccessModifier = AccessModifiers.ViewOnly
            .Parameters.Add(New Core.CodeParameter("Type", "SEARCH_TERM2_TYPE", False))
        End With
        oSchema.Add(oSearchTerm2TypeCodePropertyInfo)

        'Property: Search Term3 Type Code 
        Dim oSearchTerm3TypeCodePropertyInfo As New Core.CodePropertyInfo
        With oSearchTerm3TypeCodePropertyInfo
            .Name = "SearchTerm3TypeCode"
            .ColumnName = "SEARCH_TERM3_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.LookupTableValue
            .Type = GetType(Core.AppCode)
            .Caption = "Search Term3 Type"
            .Description = "Search Term3 Type"
            .AccessModifier = AccessModifiers.ViewOnly
            .Parameters.Add(New Core.CodeParameter("Type", "SEARCH_TERM3_TYPE", False))
        End With
        oSchema.Add(oSearchTerm3TypeCodePropertyInfo)

        'Relationship - FundRaisingEventDetails 
        Dim oFundRaisingEventDetailsListPropertyInfo As New Core.ListPropertyInfo
        ' A relationship property rather than a column, so it sets no ColumnName. It links each
        ' item to a related IFundRaisingEventDetails list as an aggregation, with MinOccurs and
        ' MaxOccurs both 0.
        With oFundRaisingEventDetailsListPropertyInfo
            .Name = "FundRaisingEventDetails"
            .Type = GetType(API.FundRaisingInfo.IFundRaisingEventDetails)
            .PropertyType = PropertyTypeEnum.Relationship
            .Caption = "Fund Raising Event Details"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.ViewOnly
        End With
        oSchema.Add(oFundRaisingEventDetailsListPropertyInfo)

        'Add schema
        Me.Schemas.Add(oSchema)
    End Sub
    ''' <summary>
    ''' Gives binding code the property descriptors of the concrete item type, which this shared
    ''' method resolves itself, so no instance is needed.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found too. GetMethod by name alone throws AmbiguousMatchException if
        ' such a method has overloads.
        Dim oMethodInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the standard TypeDescriptor description of its
        ' properties is used instead.
        If oMethodInfo Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        Else
            ' The first Nothing is the target, as the method is static; the second is an empty
            ' argument list, so the method found must take no parameters.
            Return CType(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function

#End Region


End Class
End Namespace
