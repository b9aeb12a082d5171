' Defines a bindable, serializable collection of reporting application parameters, mapped to the
' TRS_APPL_PARAMETER table through a schema built in code. InitializeClass names the collection
' and resolves its list and item interfaces to concrete types through
' [Global].App.GetAPITypeForInterface. InitializeSchema then uses the list interface's full name
' as the schema name, so the class setup must run before the schema is built. Fill(Application,
' ParameterName) replaces the inherited Filter with the two key values and hands retrieval to the
' parameterless Fill of BusinessObjectCollection. Typed wrappers for Item, Add, AddNew, CreateNew
' and Remove cast between the base collection's objects and IReportingApplicationParameter. The
' shared PropertyDescriptors function gives data binding the item type's property descriptors.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations

Namespace ReportingInfo

#Region "ReportingApplicationParameters"

  ''' <summary>
  '''   A collection of <see cref="IReportingApplicationParameter" /> objects.
  ''' </summary>
  <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of ReportingApplicationParameter objects.")> Public Class ReportingApplicationParameters
    Inherits BusinessObjectCollection
    Implements API.ReportingInfo.IReportingApplicationParameters

#Region "Constructor"

    ''' <summary>
    '''   Creates an instance of ReportingApplicationParameters.
    ''' </summary>
    Public Sub New()
      ' Passes straight to the base constructor and sets no fields of its own, so any name,
      ' namespace or schema setup has to come from the InitializeClass and InitializeSchema
      ' overrides below.
      MyBase.New()
    End Sub

    ''' <summary>
    '''   Creates an instance of ReportingApplicationParameters for the supplied organization and organization unit.
    ''' </summary>
        ''' <param name="OrgId">The primary key value of the parent TRS_ORG object to which the ReportingApplicationParameter belongs.</param>
        ''' <param name="OrgUnitId">The primary key value of the parent TRS_ORG_UNIT object to which the ReportingApplicationParameter belongs.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Scopes the collection to one organization and organization unit by passing both key values
      ' unchanged to the base constructor, which decides how they are stored and used.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    '''   Creates a named instance of ReportingApplicationParameters identified by parent object.
    ''' </summary>
    ''' <param name="Name">The name of the collection instance to be created.</param>
    ''' <param name="ParentObject">The parent object to which the collection belongs.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' Forwards the name and parent to the base class. A non-empty name given here survives
      ' InitializeClass, which only supplies a default when Name is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    '''   Creates an instance of ReportingApplicationParameters on deserialization.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' This is the serialization-constructor signature the runtime looks for when a Serializable
      ' type is rebuilt from a stream. It hands the SerializationInfo and StreamingContext to the
      ' base class so the base restores the collection's state.
      MyBase.New(info, context)
    End Sub

#End Region

#Region "InitializeClass"

    ''' <summary>
    '''   Initializes the Class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Keeps a caller-supplied name and falls back to the class name only when Name has zero
      ' length, for example after the parameterless constructor.
      If (Name.Length = 0) Then
        Name = "ReportingApplicationParameters"
      End If
      ' Tags the collection with the ReportingInfo namespace value so base-class code can tell
      ' which API area the collection belongs to.
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ReportingInfo
      ' The list interface stored here is read again in InitializeSchema to form Schema.Name. If
      ' InitializeSchema ran before this line, _ListInterface would still be Nothing there.
      _ListInterface = GetType(API.ReportingInfo.IReportingApplicationParameters)
      ' The concrete list and item types are looked up from the interfaces at run time instead of
      ' being named directly, so whichever type [Global].App maps to each interface is what the
      ' collection uses.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.ReportingInfo.IReportingApplicationParameter)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Component Access Properties and Methods"
    ''' <summary>
    ''' Returns the ReportingApplicationParameter item from the collection at the specified index.
    ''' </summary>
    ''' <param name="nIndex">The index number for the item to return</param>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IReportingApplicationParameter Implements IReportingApplicationParameters.Item
      Get
        ' Valid indexes run from 0 to Count - 1. With three items, index 2 passes, while index 3
        ' or -1 fails the test and falls through to return Nothing rather than raising an error.
        ' Both sides of And are evaluated, which is harmless here because neither side can fail.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The base item is cast to the item interface. CType raises an error if the stored
          ' object does not implement IReportingApplicationParameter.
          Return CType(MyBase.Item(nIndex), IReportingApplicationParameter)
        End If
        ' Out-of-range callers get Nothing, so code using this property must check for Nothing
        ' rather than catch an exception.
        Return Nothing
      End Get
    End Property
#End Region

#Region "Retrieval Methods"

    ''' <summary>
    '''   Fills the collection with the selected application parameter.
    ''' </summary>
        ''' <param name="Application">The selected application.</param>
        ''' <param name="ParameterName">The selected parameter name.</param>
    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal ParameterName As String)
      ' reset any filters currently in place
      Filter.Reset()

      ' store the values by which to retrieve
      Filter.Add("Application", Application)
      ' The two filter names match the Name values of the schema's two key properties, Application
      ' (key position 1) and ParameterName (key position 2). Filter.Reset beforehand keeps filters
      ' from an earlier Fill from narrowing this retrieval, and the parameterless Fill then reads
      ' the filter to load the collection.
      Filter.Add("ParameterName", ParameterName)

      ' retrieve the collection
      Fill()
    End Sub

#End Region

#Region " Add, AddNew, Remove "

    ''' <summary>
    '''   Adds an item of type <see cref="IReportingApplicationParameter" /> to the end of the collection.
    ''' </summary>
    ''' <param name="Item">The item to add to the collection.</param>
    Public Function Add(ByVal Item As IReportingApplicationParameter) As Integer
      ' The returned index is derived from the count after the base Add, which presumes the base
      ' appends at the end. For example, adding to an empty collection makes Count 1 and returns
      ' 0.
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function


    ''' <summary>
    '''   Adds a new instance of <see cref="IReportingApplicationParameter" /> to the end of the collection.
    ''' </summary>
    ''' <returns>The newly instantiated item.</returns>
    Public Shadows Function AddNew() As IReportingApplicationParameter Implements IReportingApplicationParameters.AddNew
      ' Shadows the base AddNew so callers get the typed item interface directly. The new object
      ' comes from the base class, and the cast fails if that object does not implement
      ' IReportingApplicationParameter.
      Return CType(MyBase.AddNew(), IReportingApplicationParameter)
    End Function

    ''' <summary>
    '''   Creates a new instance of <see cref="IReportingApplicationParameter" /> and adds the instance to the collection after the collection is filled.
    ''' </summary>
        Public Function CreateNew() As IReportingApplicationParameter Implements IReportingApplicationParameters.CreateNew
            ' The item comes from BaseCreateNew, held first as IBusinessObject so the flag below
            ' can be set through that interface before the typed cast.
            Dim newItem As IBusinessObject = MyBase.BaseCreateNew
            ' IsNewObjectFlag is set explicitly on the object from BaseCreateNew before it is
            ' handed back. AddNew sets no such flag in this class.
            newItem.IsNewObjectFlag = True
            Return CType(newItem, IReportingApplicationParameter)
        End Function

    ''' <summary>
    '''   Removes the supplied <see cref="IReportingApplicationParameter" /> item from the collection.
    ''' </summary>
    ''' <param name="Item">The item to remove from the collection.</param>
    Public Shadows Sub Remove(ByVal Item As IReportingApplicationParameter)
      ' Shadows the base Remove with a typed parameter. Removal itself, including what happens
      ' when the item is not in the collection, is left to the base class.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Initializes the Schema and base Properties for the collection.
    ''' </summary>
    ''' <remarks>
    ''' The Schema defines the business object as well as its properties.
    ''' </remarks>
    Protected Overrides Sub InitializeSchema()
      ' One property-info variable is declared for each schema column. Each is filled in a With
      ' block and added to the schema, and the schema's property order follows the Schema.Add
      ' calls below, not the order of these declarations.
      Dim LApplicationProperty As StringValuePropertyInfo
      Dim LAddedByProperty As StringValuePropertyInfo
      Dim LAddedOnProperty As DateValuePropertyInfo
      Dim LChangedByProperty As StringValuePropertyInfo
      Dim LChangedOnProperty As DateValuePropertyInfo
      Dim LConcurrencyIdProperty As LongValuePropertyInfo
      Dim LReadOnlyFlagProperty As BooleanValuePropertyInfo
      Dim LRequiredFlagProperty As BooleanValuePropertyInfo
      Dim LAPIPropertyNameProperty As StringValuePropertyInfo
      Dim LDatafieldNameProperty As StringValuePropertyInfo
      Dim LDatatypeCodeProperty As CodePropertyInfo
      Dim LParamSizeCodeProperty As CodePropertyInfo
      Dim LParamCaptionProperty As StringValuePropertyInfo
      Dim LDisplayOrderProperty As IntegerValuePropertyInfo
      Dim LConvertCaseCodeProperty As CodePropertyInfo
      Dim LControlTypeCodeProperty As CodePropertyInfo
      Dim LHelpTextProperty As StringValuePropertyInfo
      Dim LDefaultValueProperty As StringValuePropertyInfo
      Dim LParamLengthProperty As IntegerValuePropertyInfo
      Dim LListSqlProperty As StringValuePropertyInfo
      Dim LAdvancedParamFlagProperty As BooleanValuePropertyInfo
      Dim LSpellCheckFlagProperty As BooleanValuePropertyInfo
      Dim LMultiSelectFlagProperty As BooleanValuePropertyInfo
      Dim LParameterNameProperty As StringValuePropertyInfo
      Dim LWebClientControlTypeCodeProperty As CodePropertyInfo

      ' Create a new Schema
      Dim Schema As ISchema
      ' A fresh Schema is built on every call and registered through Schemas.Add at the end of
      ' this method.
      Schema = New Core.Schema

      ' Define the schema properties
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Reporting Application Parameter"
      ' TableName and DatabaseObjectType tell the base retrieval code to read a table rather than
      ' another object type. Each ColumnName below must exist in this table.
      Schema.TableName = "TRS_APPL_PARAMETER"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      'create appl property
            LApplicationProperty = New StringValuePropertyInfo
            With LApplicationProperty
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                ' Application is the first key column. Together with ParameterName (key position
                ' 2) it forms the composite key that Fill(Application, ParameterName) filters on.
                .KeyPosition = 1
                ' Application values are limited to 120 characters. Only the two key properties
                ' and ParamCaption, DisplayOrder, AddedBy and the four code properties other than
                ' WebClientControlTypeCode set IsRequired.
                .MaxLength = 120
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "APPLICATION_CODE_MEDIUM"
            End With
            Schema.Add(LApplicationProperty)

            'create the parameter name property
            LParameterNameProperty = New StringValuePropertyInfo
            With LParameterNameProperty
                .Name = "ParameterName"
                .ColumnName = "PARAMETER_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parameter Name"
                .Description = "This value property displays the parameter name."
                .IsValueType = True
                .IsRequired = True
                ' Second key column. ParameterName and DatafieldName both use TypeRef
                ' TABLE_VIEW_NAME with a 30-character limit.
                .KeyPosition = 2
                .MaxLength = 30
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(LParameterNameProperty)

            ' create the param caption property
            LParamCaptionProperty = New StringValuePropertyInfo
            With LParamCaptionProperty
                .Name = "ParamCaption"
                .ColumnName = "PARAM_CAPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parameter Caption"
                .Description = "This value property displays the parameter caption."
                .IsValueType = True
                .IsRequired = True
                ' Captions may be up to 60 characters, the same limit as APIPropertyName.
                .MaxLength = 60
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "COLUMN_CAPTION_MEDIUM"
            End With
            Schema.Add(LParamCaptionProperty)

            ' create the display order property
            LDisplayOrderProperty = New IntegerValuePropertyInfo
            With LDisplayOrderProperty
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Display Order"
                .Description = "This value property displays the display order."
                .IsValueType = True
                .IsRequired = True
                ' DisplayOrder is bounded to -999 through 999, so values of at most three digits
                ' with an optional sign are accepted.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "SORT_ORDER"
            End With
            Schema.Add(LDisplayOrderProperty)

            'create the help text property
            LHelpTextProperty = New StringValuePropertyInfo
            With LHelpTextProperty
                .Name = "HelpText"
                .ColumnName = "HELP_TEXT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Help Text"
                .Description = "This value property displays the help text."
                .IsValueType = True
                ' HelpText, DefaultValue and ListSql each allow up to 2000 characters.
                .MaxLength = 2000
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "COMMENTS_LONG"
                ' HelpText is the only property in this schema marked as available for advanced
                ' search.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(LHelpTextProperty)

            'create the default value property
            LDefaultValueProperty = New StringValuePropertyInfo
            With LDefaultValueProperty
                .Name = "DefaultValue"
                .ColumnName = "DEFAULT_VALUE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Default Value"
                .Description = "This value property displays the default value."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "varchar"
            End With
            Schema.Add(LDefaultValueProperty)

            'create the param length property
            LParamLengthProperty = New IntegerValuePropertyInfo
            With LParamLengthProperty
                .Name = "ParamLength"
                .ColumnName = "PARAM_LENGTH"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Parameter Length"
                .Description = "This value property displays the parameter length."
                .IsValueType = True
                ' ParamLength accepts -9999 through 9999, unlike DisplayOrder's narrower
                ' three-digit range, and it is not marked required.
                .MinValue = -9999
                .MaxValue = 9999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "numeric"
            End With
            Schema.Add(LParamLengthProperty)

            'create the list SQL property
            LListSqlProperty = New StringValuePropertyInfo
            With LListSqlProperty
                .Name = "ListSql"
                .ColumnName = "LIST_SQL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "List SQL"
                .Description = "This value property displays the list SQL."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                ' ListSql holds SQL text in a plain string property of up to 2000 characters; this
                ' schema sets no other rule on its contents.
                .TypeRef = "SQLSTATEMENT"
            End With
            Schema.Add(LListSqlProperty)

            'create the advanced param flag property
            LAdvancedParamFlagProperty = New BooleanValuePropertyInfo
            ' AdvancedParamFlag, SpellCheckFlag, MultiSelectFlag, ReadOnlyFlag and RequiredFlag
            ' are all Boolean properties with TypeRef YES_NO and none of them is required.
            With LAdvancedParamFlagProperty
                .Name = "AdvancedParamFlag"
                .ColumnName = "ADVANCED_PARAM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Advanced Parameter"
                .Description = "This value property allows for the setting of the Advanced Parameter flag."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "YES_NO"
            End With
            Schema.Add(LAdvancedParamFlagProperty)

            'create the spell check flag property
            LSpellCheckFlagProperty = New BooleanValuePropertyInfo
            With LSpellCheckFlagProperty
                .Name = "SpellCheckFlag"
                .ColumnName = "SPELL_CHECK_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Spell Check"
                .Description = "This value property allows for the setting of the Spell Check flag."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "YES_NO"
            End With
            Schema.Add(LSpellCheckFlagProperty)

            'create the multi select flag property
            LMultiSelectFlagProperty = New BooleanValuePropertyInfo
            With LMultiSelectFlagProperty
                .Name = "MultiSelectFlag"
                .ColumnName = "MULTI_SELECT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Multi Select"
                .Description = "This value property allows for the setting of the Multi Select flag."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "YES_NO"
            End With
            Schema.Add(LMultiSelectFlagProperty)

            'create the datafield name property
            LDatafieldNameProperty = New StringValuePropertyInfo
            With LDatafieldNameProperty
                .Name = "DatafieldName"
                .ColumnName = "DATAFIELD_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Data Field Name"
                .Description = "This value property displays the data field name."
                .IsValueType = True
                .MaxLength = 30
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(LDatafieldNameProperty)

            'create the added by property
            LAddedByProperty = New StringValuePropertyInfo
            With LAddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                ' AddedBy and ChangedBy are the only properties with an uppercase capitalization
                ' rule. Both hold up to 20 characters, but only AddedBy is required.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "USER_ID"
            End With
            Schema.Add(LAddedByProperty)

            'create the added on property
            LAddedOnProperty = New DateValuePropertyInfo
            With LAddedOnProperty
                .Name = "AddedOn"
                ' The audit properties map to the short column names ADDDATE, ADDOPER, MODOPER and
                ' MODDATE rather than names matching their property names.
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "datetime"
            End With
            Schema.Add(LAddedOnProperty)

            'create the modified by property
            LChangedByProperty = New StringValuePropertyInfo
            With LChangedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "USER_ID"
            End With
            Schema.Add(LChangedByProperty)

            'create the modified on property
            LChangedOnProperty = New DateValuePropertyInfo
            With LChangedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "datetime"
            End With
            Schema.Add(LChangedOnProperty)

            'create the concurrency id property
            LConcurrencyIdProperty = New LongValuePropertyInfo
            With LConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                ' ConcurrencyId is typed Long because its upper bound of 999999999999 is larger
                ' than an Integer can hold.
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The range runs from 0 up to twelve nines, so negative concurrency values fall
                ' outside it.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(LConcurrencyIdProperty)

            'create the read only flag property
            LReadOnlyFlagProperty = New BooleanValuePropertyInfo
            With LReadOnlyFlagProperty
                .Name = "ReadOnlyFlag"
                .ColumnName = "READ_ONLY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Read Only"
                .Description = "This value property allows for the setting of the Read Only flag."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "YES_NO"
            End With
            Schema.Add(LReadOnlyFlagProperty)

            'create the required flag property
            LRequiredFlagProperty = New BooleanValuePropertyInfo
            With LRequiredFlagProperty
                .Name = "RequiredFlag"
                .ColumnName = "REQUIRED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Required"
                .Description = "This value property allows for the setting of the Required flag."
                .IsValueType = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "YES_NO"
            End With
            Schema.Add(LRequiredFlagProperty)

            'create the API Property Name property
            LAPIPropertyNameProperty = New StringValuePropertyInfo
            With LAPIPropertyNameProperty
                .Name = "APIPropertyName"
                .ColumnName = "API_PROPERTY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "API Property Name"
                .Description = "This value property displays the Api Property Name."
                .IsValueType = True
                .MaxLength = 60
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .TypeRef = "API_OBJ_NAME"
            End With
            Schema.Add(LAPIPropertyNameProperty)

            'create the data type property
            LDatatypeCodeProperty = New CodePropertyInfo
            With LDatatypeCodeProperty
                .Name = "DatatypeCode"
                .ColumnName = "DATATYPE_CODE"
                .IsValueType = True
                ' Code properties differ from the value properties above. They use
                ' PropertyTypeEnum.CodeProperty with type AppCode, and the Subsystem and Type
                ' parameters choose the code list a value must come from, here APP and DATATYPE.
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Data Type"
                .Description = "Data Type"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                ' Parameter order follows the same pattern in every code property here: Subsystem
                ' first, then Type.
                .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
                .Parameters.Add(New CodeParameter("Type", "DATATYPE", False))
            End With
            Schema.Add(LDatatypeCodeProperty)

            'create the parameter size code property
            LParamSizeCodeProperty = New CodePropertyInfo
            With LParamSizeCodeProperty
                .Name = "ParamSizeCode"
                .ColumnName = "PARAM_SIZE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Parameter Size"
                .Description = "Parameter Size"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                ' ParamSizeCode draws from the TRS subsystem, while DatatypeCode and
                ' ConvertCaseCode use APP and the two control-type codes use META.
                .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
                .Parameters.Add(New CodeParameter("Type", "PARAM_SIZE", False))
            End With
            Schema.Add(LParamSizeCodeProperty)

            'create the controltype code code property
            LControlTypeCodeProperty = New CodePropertyInfo
            With LControlTypeCodeProperty
                .Name = "ControltypeCode"
                .ColumnName = "CONTROLTYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Control Type"
                .Description = "Control Type"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                ' ControltypeCode and WebClientControlTypeCode below are bound to the same META
                ' and CONTROLTYPE code list.
                .Parameters.Add(New CodeParameter("Subsystem", "META", False))
                .Parameters.Add(New CodeParameter("Type", "CONTROLTYPE", False))
            End With
            Schema.Add(LControlTypeCodeProperty)

            'create the convert case code property
            LConvertCaseCodeProperty = New CodePropertyInfo
            With LConvertCaseCodeProperty
                .Name = "ConvertCaseCode"
                .ColumnName = "CONVERT_CASE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Convert Case"
                .Description = "Convert Case"
                .IsRequired = True
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
                .Parameters.Add(New CodeParameter("Type", "CONVERT_CASE", False))
            End With
            Schema.Add(LConvertCaseCodeProperty)

            'Create the WebClientControlTypeCode code property
            LWebClientControlTypeCodeProperty = New CodePropertyInfo
            With LWebClientControlTypeCodeProperty
                .Name = "WebClientControlTypeCode"
                ' This column name is written in mixed case, unlike the other column names in this
                ' schema.
                .ColumnName = "WebClient_ControlType_Code"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Web Client Control Type"
                ' WebClientControlTypeCode has an empty description and, unlike the other four
                ' code properties, does not set IsRequired.
                .Description = ""
                .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.API_Only
                .Parameters.Add(New CodeParameter("Subsystem", "META", False))
                .Parameters.Add(New CodeParameter("Type", "CONTROLTYPE", False))
            End With
            Schema.Add(LWebClientControlTypeCodeProperty)

            ' Add the schema
            Schemas.Add(Schema)

    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Shadows the base shared function so binding code asks for this collection's item properties.
    ''' It resolves the concrete item type through the same [Global].App lookup used in
    ''' InitializeClass.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' get the property descriptors base class (calls Register property)
      Dim ItemType As Type = [Global].App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingApplicationParameter))
      ' Looks for a public shared PropertyDescriptors method on the item type. FlattenHierarchy
      ' lets a shared method declared on a base class of the item type be found as well.
      Dim SharedMethodInfo As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, the descriptors come from standard TypeDescriptor
      ' reflection over the item type's public properties.
      If SharedMethodInfo Is Nothing Then
        Return TypeDescriptor.GetProperties(ItemType)
      Else
        ' Invokes the shared method with no target and no arguments, then casts the result. The
        ' cast fails if that method returns something other than a PropertyDescriptorCollection.
        Return CType(SharedMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

#End Region

End Namespace
