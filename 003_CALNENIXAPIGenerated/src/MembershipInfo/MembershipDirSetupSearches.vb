' Provides a bindable, serializable collection of membership directory setup search records on top
' of the core business-object collection. InitializeClass names the collection and records the
' list and item interfaces, asking [Global].App for the concrete type behind each one.
' InitializeSchema then describes the MBR_DIR_SETUP_SEARCH table, column by column, and registers
' that description in Schemas. Because InitializeSchema reads _ListInterface, InitializeClass must
' run before it. The public members wrap base-collection calls so callers work with
' IMembershipDirSetupSearch instead of untyped business objects. PropertyDescriptors lets binding
' code get item properties without holding an instance.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.MembershipInfo
Imports APICore = CALNENIX.API.Core

Namespace MembershipInfo
    ''' <summary>
    ''' Serializable works with the SerializationInfo constructor below, and Bindable and
    ''' ListBindable expose the collection to data-binding designers and list controls.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindable(True), Description("A collection of Membership Dir Setup Search objects")>
    Public Class MembershipDirSetupSearches
        Inherits APICore.BusinessObjectCollection
        Implements IMembershipDirSetupSearches

#Region "Constructors"

        ''' <summary>
        ''' Builds an empty collection with no name, parent or organization scope; InitializeClass
        ''' then supplies the default name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit, which the base class
        ''' keeps for its later loads.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection is a named child of another business object; a non-empty Name
        ''' given here survives InitializeClass.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As APICore.IBusinessObject) 'Overloaded Constructor
            MyBase.New(Name, ParentObject) 'pass name and parent to BaseClass constructor
        End Sub

        ''' <summary>
        ''' Deserialization constructor: the formatter calls it to rebuild the collection, and all
        ''' stored state is handed to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "AddNew method"
        ''' <summary>
        ''' Sets the identity and type metadata that the base class and InitializeSchema rely on.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default applies only when no name was supplied, so a name passed by the
            ' Name/parent constructor is kept.
            If Name.Length = 0 Then Name = "MembershipDirSetupSearches"
            CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo
            _ListInterface = GetType(IMembershipDirSetupSearches)
            ' Concrete list and item types are looked up from the interfaces at run time, so the
            ' types created here are whatever the application maps to these interfaces.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IMembershipDirSetupSearch)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "Properties"
        ''' <summary>
        ''' Typed indexer that returns Nothing instead of throwing when the index is out of range;
        ''' with three items, indexes 0 to 2 return items and -1 or 3 return Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipDirSetupSearch _
            Implements IMembershipDirSetupSearches.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then Return MyBase.Item(nIndex)
                Return Nothing
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Loads the rows whose key equals the given id, so the collection ends up holding at most
        ''' the single matching record.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MembershipDirSetupSearchId As Long) Implements IMembershipDirSetupSearches.Fill
            ' Clears earlier criteria first; without this, any filter left from a previous Fill
            ' would be combined with the id condition.
            Filter.Reset()
            ' The filter holds text values, so the id is converted, for example 42 becomes "42".
            Filter.Add("MembershipDirSetupSearchId", CStr(MembershipDirSetupSearchId))
            ' The parameterless Fill runs the load using the Filter that was just set up.
            Fill()
        End Sub
        ''' <summary>
        ''' Returns the new item's position as Count - 1 after the base Add, so adding to a
        ''' collection of two items returns 2.
        ''' </summary>
        Public Function Add(ByVal Item As IMembershipDirSetupSearch) As Integer Implements IMembershipDirSetupSearches.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function
        ''' <summary>
        ''' Shadows hides the base AddNew so callers get the item interface type directly, with no
        ''' cast.
        ''' </summary>
        Public Shadows Function AddNew() As IMembershipDirSetupSearch Implements IMembershipDirSetupSearches.AddNew
            Return MyBase.AddNew
        End Function
        ''' <summary>
        ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before returning it. The
        ''' return converts the IBusinessObject to IMembershipDirSetupSearch, which needs the
        ''' created object to implement that interface.
        ''' </summary>
        Public Shadows Function CreateNew() As IMembershipDirSetupSearch Implements IMembershipDirSetupSearches.CreateNew
            Dim oNewItem As APICore.IBusinessObject = MyBase.BaseCreateNew
            oNewItem.IsNewObjectFlag = True
            Return oNewItem
        End Function
        ''' <summary>
        ''' Typed pass-through to the base Remove.
        ''' </summary>
        Public Sub Remove(ByVal Item As IMembershipDirSetupSearch) Implements IMembershipDirSetupSearches.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Schema"
        ''' <summary>
        ''' Builds the metadata that maps each item property to a column of MBR_DIR_SETUP_SEARCH:
        ''' type, caption, required flag, length or range limits, and defaults.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            'Initialize Schema Object
            Dim oMemberDirSetupSearchSchema As APICore.ISchema
            oMemberDirSetupSearchSchema = New APICore.Schema()
            ' The schema is named after the list interface's full name, which InitializeClass must
            ' already have set.
            oMemberDirSetupSearchSchema.Name = _ListInterface.FullName
            oMemberDirSetupSearchSchema.ItemCaption = "Membership Dir Setup Search"
            oMemberDirSetupSearchSchema.TableName = "MBR_DIR_SETUP_SEARCH"
            ' This setting takes a string, so it is given the text "False" and not a Boolean.
            oMemberDirSetupSearchSchema.UsePrimarySearchGroup = "False"
            oMemberDirSetupSearchSchema.DatabaseObjectType = APICore.DatabaseObjectTypeEnum.Table

            'Initialize PropertyInfo Objects
            Dim MembershipDirSetupSearchId As New APICore.LongValuePropertyInfo()
            ' The record key is auto-numbered, with the number produced before insert. It is
            ' read-only on update, and KeyPosition 1 makes it the first (and here the only) key
            ' column, allowed from 0 to 999999999999.
            With MembershipDirSetupSearchId
                .Name = "MembershipDirSetupSearchId" : .ColumnName = "MBR_DIR_SETUP_SEARCH_ID"
                .Type = GetType(Long) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Membership Dir Setup Search Id"
                .Description = "Membership Dir Setup Search Id" : .IsValueType = True
                .IsAutoNumbered = True : .IsNumberGeneratedUpfront = True
                .IsRequired = True : .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0 : .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "NUMERIC_ID"
            End With
            oMemberDirSetupSearchSchema.Add(MembershipDirSetupSearchId)

            ' Links each search row to its owning directory setup; it is required but is not part
            ' of the key, and it allows the same range as the key.
            Dim MembershipDirSetupId As New APICore.LongValuePropertyInfo()
            With MembershipDirSetupId
                .Name = "MembershipDirSetupId" : .ColumnName = "MBR_DIR_SETUP_ID"
                .Type = GetType(Long) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Membership Dir Setup Id"
                .Description = "Membership Dir Setup Id" : .IsValueType = True
                .IsRequired = True
                .MinValue = 0 : .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "NUMERIC_ID"
            End With
            oMemberDirSetupSearchSchema.Add(MembershipDirSetupId)

            ' The field to search on; it is required and may be up to 50 characters.
            Dim ParameterName As New APICore.StringValuePropertyInfo()
            With ParameterName
                .Name = "ParameterName" : .ColumnName = "PARAMETER_NAME"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Field"
                .Description = "Field" : .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oMemberDirSetupSearchSchema.Add(ParameterName)

            ' Caption text is optional, unlike ParameterName, with the same 50-character limit.
            Dim CaptionText As New APICore.StringValuePropertyInfo()
            With CaptionText
                .Name = "CaptionText" : .ColumnName = "CAPTION_TEXT"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Caption"
                .Description = "Caption" : .IsValueType = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oMemberDirSetupSearchSchema.Add(CaptionText)

            ' Each of the three Boolean flags in this schema defaults to False, so a new row
            ' starts off on each of them.
            Dim AdvancedFilterFlag As New APICore.BooleanValuePropertyInfo()
            With AdvancedFilterFlag
                .Name = "AdvancedFilterFlag" : .ColumnName = "ADVANCED_FILTER_FLAG"
                .Type = GetType(Boolean) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Include in Advanced Search"
                .Description = "Include in Advanced Search" : .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "YES_NO"
            End With
            oMemberDirSetupSearchSchema.Add(AdvancedFilterFlag)

            Dim AllowMultipleSelectionsFlag As New APICore.BooleanValuePropertyInfo()
            With AllowMultipleSelectionsFlag
                ' The property name is AllowMultipleSelections, without the Flag suffix that the
                ' variable carries, and only .Name matters to the schema.
                .Name = "AllowMultipleSelections" : .ColumnName = "ALLOW_MULTIPLE_SELECTIONS_FLAG"
                .Type = GetType(Boolean) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Allow Multiple Selections"
                .Description = "Allow Multiple Selections" : .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "YES_NO"
            End With
            oMemberDirSetupSearchSchema.Add(AllowMultipleSelectionsFlag)

            ' Holds up to 2000 characters of data-source text, typed as SQLSTATEMENT.
            Dim DataSourceText As New APICore.StringValuePropertyInfo()
            With DataSourceText
                .Name = "DataSourceText" : .ColumnName = "DATA_SOURCE_TEXT"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Data Source Property"
                .Description = "Data Source Property" : .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "SQLSTATEMENT"
            End With
            oMemberDirSetupSearchSchema.Add(DataSourceText)

            Dim PrefilterFlag As New APICore.BooleanValuePropertyInfo()
            With PrefilterFlag
                .Name = "PrefilterFlag" : .ColumnName = "PREFILTER_FLAG"
                .Type = GetType(Boolean) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Prefilter Results"
                .Description = "Prefilter Results" : .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "YES_NO"
            End With
            oMemberDirSetupSearchSchema.Add(PrefilterFlag)

            ' The prefilter criteria and the query string below each allow up to 2000 characters.
            Dim PrefilterValue As New APICore.StringValuePropertyInfo()
            With PrefilterValue
                .Name = "PrefilterValue" : .ColumnName = "PREFILTER_VALUE"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Prefilter Criteria"
                .Description = "Prefilter Criteria" : .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "varchar"
            End With
            oMemberDirSetupSearchSchema.Add(PrefilterValue)

            Dim PrefilterQueryString As New APICore.StringValuePropertyInfo()
            With PrefilterQueryString
                .Name = "PrefilterQueryString" : .ColumnName = "PREFILTER_QUERY_STRING"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "URL Query Syntax"
                .Description = "URL Query Syntax" : .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "COMMENTS_LONG"
            End With
            oMemberDirSetupSearchSchema.Add(PrefilterQueryString)

            'Initialize Standard Schema (Audit) Object
            Dim AddedBy As New APICore.StringValuePropertyInfo()
            ' Standard audit columns follow. AddedBy is required, holds at most 20 characters, is
            ' stored in uppercase and defaults to "user_name".
            With AddedBy
                .Name = "AddedBy" : .ColumnName = "ADDOPER"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By" : .IsValueType = True
                .IsRequired = True
                .DefaultValue = "user_name" : .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oMemberDirSetupSearchSchema.Add(AddedBy)

            Dim AddedOn As New APICore.DateValuePropertyInfo()
            With AddedOn
                .Name = "AddedOn" : .ColumnName = "ADDDATE"
                .Type = GetType(Date) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On" : .IsValueType = True
                .IsRequired = True
                ' Date.Today is read when this schema is built, so the default is the date of
                ' initialization, not the date a row is saved.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oMemberDirSetupSearchSchema.Add(AddedOn)

            Dim ChangedBy As New APICore.StringValuePropertyInfo()
            With ChangedBy
                .Name = "ChangedBy" : .ColumnName = "MODOPER"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By" : .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oMemberDirSetupSearchSchema.Add(ChangedBy)

            Dim ChangedOn As New APICore.DateValuePropertyInfo()
            With ChangedOn
                .Name = "ChangedOn" : .ColumnName = "MODDATE"
                .Type = GetType(Date) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On" : .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oMemberDirSetupSearchSchema.Add(ChangedOn)

            ' The concurrency value is kept as a string of at most 9 characters and starts at "0".
            Dim ConcurrencyId As New APICore.StringValuePropertyInfo()

            With ConcurrencyId
                .Name = "ConcurrencyId" : .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(String) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id" : .IsValueType = True
                .IsRequired = True
                .DefaultValue = "0"
                .MaxLength = 9
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oMemberDirSetupSearchSchema.Add(ConcurrencyId)

            ' Sort order runs from 0 to 255 and defaults to 0.
            Dim SortOrder As New APICore.IntegerValuePropertyInfo()
            With SortOrder
                .Name = "SortOrder" : .ColumnName = "SORT_ORDER"
                .Type = GetType(Integer) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sort Order"
                .Description = "Sort Order" : .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0 : .MaxValue = 255
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "SORT_ORDER"
            End With
            oMemberDirSetupSearchSchema.Add(SortOrder)

            ' Despite its name, this is an integer from 0 to 1000 rather than a flag, and it
            ' defaults to 0.
            Dim DisplayByDefault As New APICore.IntegerValuePropertyInfo()
            With DisplayByDefault
                .Name = "DisplayByDefault" : .ColumnName = "DISPLAY_BY_DEFAULT"
                .Type = GetType(Integer) : .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Display by Default"
                .Description = "Display by Default" : .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0 : .MaxValue = 1000
                .AccessModifier = Enumerations.AccessModifiers.Public : .TypeRef = "int"
            End With
            oMemberDirSetupSearchSchema.Add(DisplayByDefault)

            ' A code-typed property backed by DATA_SOURCE_CODE; its parameters choose code type
            ' FILTER_CODE_TYPE within subsystem MBR.
            Dim DataSource As New APICore.CodePropertyInfo()
            With DataSource
                .Name = "DataSource" : .ColumnName = "DATA_SOURCE_CODE"
                .IsValueType = True : .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(APICore.AppCode)
                .Caption = "Data Source"
                .Description = "Data Source"
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New APICore.CodeParameter("Type", "FILTER_CODE_TYPE", False))
                .Parameters.Add(New APICore.CodeParameter("Subsystem", "MBR", False))
            End With
            oMemberDirSetupSearchSchema.Add(DataSource)

            'Add this child Schema info to the Schemas collection
            Schemas.Add(oMemberDirSetupSearchSchema)
        End Sub

        ''' <summary>
        ''' Gives binding code the item properties without an item instance, preferring a custom
        ''' list from the item type over the reflection-based default.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            'Gets the APIImplementationType for this interface
            Dim t As Type =
                [Global].App.GetAPITypeForInterface(GetType(IMembershipDirSetupSearch))
            Dim m As MethodInfo
            'Get the shared/static PropertyDescriptors function from the APIImplementationType
            m = t.GetMethod("PropertyDescriptors",
                            BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' With no such method, the runtime's TypeDescriptor view of the item type is used;
            ' otherwise the static method is invoked with no target or arguments, and its Object
            ' result is returned as the collection.
            If m Is Nothing Then
                'If not implemented in BusObj, use base Runtime TypeDescriptor of the APIImpl
                Return TypeDescriptor.GetProperties(t)
            Else
                'If implemented in the BusObj, return values from the custom BusObj function
                Return m.Invoke(Nothing, Nothing)
            End If
        End Function

#End Region

    End Class
End Namespace
