' Defines the collection of reporting user parameter records and the schema that maps each item to
' the TRS_USER_PARAMETER table. InitializeClass sets the list and item interfaces and resolves
' them to concrete types through Global.App. InitializeSchema reads the list interface set there
' to name the schema it builds. The five key columns of that schema are the filters Fill sets
' before calling the base Fill, while Add, AddNew, CreateNew and Remove wrap base members with
' typed signatures. PropertyDescriptors uses reflection to forward to the item type's own shared
' PropertyDescriptors when one exists.
Option Strict Off

Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Copier
Imports CALNENIX.API.Utilities
Imports CALNENIX.API.Translation
Imports CALNENIX.API.PropertyValidation
Imports CALNENIX.API.Reflection
Imports CALNENIX.API.Code
Imports CALNENIX.API.Filter
Imports CALNENIX.API.Sorter
Imports CALNENIX.API.Searching
Imports CALNENIX.Shared


Namespace ReportingInfo

	''' <summary>
	''' This collection represents ReportingUserParameters
	''' </summary>
	<System.Serializable(), _
	System.ComponentModel.ListBindable(True), _
	System.ComponentModel.Bindable(True), _
	System.ComponentModel.Description("A collection of ReportingUserParameter objects.")> _
	Public Class ReportingUserParameters
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ReportingInfo.IReportingUserParameters


#Region " Constructor "

		'/ ---------------------------------------------------------------------------------------------------------
		'/ BOCollection Constructor
		'/ ---------------------------------------------------------------------------------------------------------
		''' <summary>
		''' BOCollection Constructor
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub


		'/ ---------------------------------------------------------------------------------------------------------
		'/ BOCollection Constructor
		'/ ---------------------------------------------------------------------------------------------------------
		''' <summary>
		''' BOCollection Constructor
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Passes the organization and org unit identifiers straight to the base collection
			' constructor.
			MyBase.New(OrgId, OrgUnitId)
		End Sub


		'/ ---------------------------------------------------------------------------------------------------------
		'/ BOCollection Constructor
		'/ ---------------------------------------------------------------------------------------------------------
		''' <summary>
		''' BOCollection Constructor
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			' Creates the collection under a name and parent object. InitializeClass replaces only
			' an empty Name, so a name set here is kept.
			MyBase.New(Name, ParentObject)
		End Sub


		'/ ---------------------------------------------------------------------------------------------------------
		'/ Serializable Constructor
		'/ ---------------------------------------------------------------------------------------------------------
		''' <summary>
		''' Serializable Constructor
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor; all serialized state is handed to the base collection.
			MyBase.New(info, context)
		End Sub

	#End Region

	#Region " Base Methods "

    ''' <summary>
    ''' Set Schema Attributes
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced by the default; reading Name.Length requires Name to be
      ' non-Nothing at this point.
      If Name.Length = 0 Then Name = "ReportingUserParameters"

      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
      Me._ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserParameters)
      ' The concrete list and item types come from the application's interface-to-type map, so the
      ' types actually created may be registered types other than this class.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserParameter)
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' This is the indexed access property for the collection.
    ''' </summary>
    ''' <param name="nIndex">Index of the ReportingUserParameter object to be retrieved.</param>
		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserParameter
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 return items, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return Me(nIndex)
        Else
          Return Nothing
        End If
      End Get

    End Property


    #End Region

    #Region " Load Methods "

    ''' <summary>
    ''' This method fills a collection of ReportingUserParameters based on the primary keys.
		''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SetupCode As String, ByVal ParameterName As String)
      ' Reset clears the criteria first, so conditions from an earlier Fill do not carry over into
      ' this one.
      Filter.Reset()
      ' These five filters are the five schema properties that have a KeyPosition, matching the
      ' summary's description of a fill by primary key.
      Filter.Add("Application", Application)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("ParameterName", ParameterName)
      Filter.Add("SetupCode", SetupCode)
      ' The parameterless base Fill performs the load using the Filter just built.
      Fill()
    End Sub


    #End Region

    #Region " Add/Create/Remove Methods "

    ''' <summary>
    ''' Add a existing ReportingUserParameter to the ReportingUserParameters.
    ''' </summary>
    ''' <param name="Item">ReportingUserParameter object to be added.</param>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameter) As Integer
      MyBase.Add(Item)
      ' Returns Count - 1, the last position, as the new item's index; with two items before the
      ' call it returns 2.
      Return Me.Count - 1
    End Function

    ''' <summary>
		''' This method adds a new ReportingUserParameters.
    ''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserParameter
      ' Delegates to the base AddNew, and the result is converted to the item interface
      ' implicitly.
      Return MyBase.AddNew()
		End Function

    ''' <summary>
    ''' This method creates a new ReportingUserParameter.
    ''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserParameter
			Dim newObj As CALNENIX.API.Core.IBusinessObject
			newObj = Me.BaseCreateNew()
			' Marks the object as new before it is returned; AddNew above does not set this flag
			' itself.
			newObj.IsNewObjectFlag = True
			Return newObj
		End Function

    ''' <summary>
    ''' This method removes the ReportingUserParameter from the ReportingUserParameters.
    ''' </summary>
    ''' <param name="Item">Existing ReportingUserParameter object to be removed.</param>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserParameter)
      MyBase.Remove(Item)
    End Sub

    #End Region

    #Region " SQL Methods "

    Public Overridable Function GetProcessedListSQL(SQLString As String) As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameters.GetProcessedListSQL
    ' Every call to this member throws; only an override in a derived class can produce a result.
    Throw New System.NotImplementedException(" GetProcessedListSQL is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Builds the whole schema locally and registers it only at the end, after every property entry
    ''' has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schemaPropInfo As CALNENIX.API.Core.ISchema
      Dim applicationPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim addoperPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim adddatePropInfo As CALNENIX.API.Core.DateValuePropertyInfo
      Dim modoperPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim moddatePropInfo As CALNENIX.API.Core.DateValuePropertyInfo
      Dim concurrency_idPropInfo As CALNENIX.API.Core.LongValuePropertyInfo
      Dim default_valuePropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim help_textPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim listsqlPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim prompt_flagPropInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim org_idPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim orgunit_idPropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim parameter_namePropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim setup_codePropInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim applicationparametersPropInfo As CALNENIX.API.Core.ListPropertyInfo
      Dim intPropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo

      schemaPropInfo = New CALNENIX.API.Core.Schema
      ' Naming the schema after the list interface's full name requires InitializeClass to have
      ' set _ListInterface first; otherwise FullName is read from Nothing and throws.
      schemaPropInfo.Name = Me._ListInterface.FullName
      schemaPropInfo.ItemCaption = "Reporting User Parameter"
      ' Entries below that set a ColumnName refer to columns of this table.
      schemaPropInfo.TableName = "TRS_USER_PARAMETER"
      schemaPropInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      applicationPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With applicationPropInfo
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition numbers the composite key: Application 1, OrganizationId 2,
        ' OrganizationUnitId 3, SetupCode 4, ParameterName 5. These are the same five fields that
        ' Fill filters on.
        .KeyPosition = 1
        ' Application allows 120 characters, the two organization IDs allow 8 each, and
        ' ParameterName allows 30.
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      schemaPropInfo.Add(applicationPropInfo)

      org_idPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With org_idPropInfo
        ' OrganizationId and OrganizationUnitId appear in this schema and in Fill, but the item
        ' base class declares no property for either.
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."

        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        ' Upper-case capitalization is set for both organization IDs, SetupCode and the two
        ' operator fields.
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "ORG"
      End With
      schemaPropInfo.Add(org_idPropInfo)

      orgunit_idPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With orgunit_idPropInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."

        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "ORG"
      End With
      schemaPropInfo.Add(orgunit_idPropInfo)

      parameter_namePropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With parameter_namePropInfo
        .Name = "ParameterName"
        .ColumnName = "PARAMETER_NAME"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Parameter Name"
        .Description = "This value property displays the parameter name."
        .IsValueType = true
        .IsRequired = True
        .KeyPosition = 5
        .MaxLength = 30
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      schemaPropInfo.Add(parameter_namePropInfo)

      default_valuePropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With default_valuePropInfo
        .Name = "DefaultValue"
        .ColumnName = "DEFAULT_VALUE"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Default Value"
				.Description = "This value property displays the default value."

        .IsValueType = True
        ' DefaultValue and HelpText are not marked required, and each allows up to 2000
        ' characters.
        .MaxLength = 2000
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "varchar"
      End With
      schemaPropInfo.Add(default_valuePropInfo)

      help_textPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With help_textPropInfo
        .Name = "HelpText"
        .ColumnName = "HELP_TEXT"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Help Text"
				.Description = "This value property displays the help text."

        .IsValueType = True
        .MaxLength = 2000
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "COMMENTS_LONG"
      End With
      schemaPropInfo.Add(help_textPropInfo)

      prompt_flagPropInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
      With prompt_flagPropInfo
        .Name = "PromptFlag"
        .ColumnName = "PROMPT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Prompt"
        .Description = "This value property allows for the setting of the Prompt flag."
        .IsValueType = True

        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "YES_NO"
      End With
      schemaPropInfo.Add(prompt_flagPropInfo)

      addoperPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With addoperPropInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."

        .IsValueType = True
				' AddedBy is marked required while ChangedBy below is not.
				.IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "USER_ID"
      End With
      schemaPropInfo.Add(addoperPropInfo)

      adddatePropInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      With adddatePropInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."

        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "datetime"
      End With
      schemaPropInfo.Add(adddatePropInfo)

      modoperPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With modoperPropInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."

        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "USER_ID"
      End With
      schemaPropInfo.Add(modoperPropInfo)

      moddatePropInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      With moddatePropInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."

        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "datetime"
      End With
      schemaPropInfo.Add(moddatePropInfo)

      concurrency_idPropInfo = New CALNENIX.API.Core.LongValuePropertyInfo
      With concurrency_idPropInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."

        .IsValueType = True
        .MinValue = 0
        ' The range 0 to 999999999999 exceeds what Int32 can hold, which matches the
        ' LongValuePropertyInfo and Int64 type used here.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "CONCURRENCY_ID"
      End With
      schemaPropInfo.Add(concurrency_idPropInfo)

      setup_codePropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With setup_codePropInfo
        .Name = "SetupCode"
        .ColumnName = "SETUP_CODE"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "Setup Code"
				.Description = "This value property displays the setup code."

        .IsValueType = True
        .IsRequired = True
        ' SetupCode is read-only on update and holds key position 4. Unlike the other keyed
        ' strings, it sets no MaxLength.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 4
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = Enumerations.AccessModifiers.Published
        .TypeRef = "CODE_CODE"
      End With
      schemaPropInfo.Add(setup_codePropInfo)

      ' This entry has no ColumnName; instead it describes a relationship to the
      ' IReportingApplicationParameters collection.
      applicationparametersPropInfo = New CALNENIX.API.Core.ListPropertyInfo
      With applicationparametersPropInfo
        .Name = "ApplicationParameters"
        .Type = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationParameters)
        .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
        .Caption = "Application Parameters"
        .Description = "This list property displays the application parameters."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationParameters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Links each item to its application parameters by matching Application on both sides,
        ' with the pair flagged to propagate the value on create.
        .Relationship.Add(new CALNENIX.API.Core.RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.OnCreate))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = Enumerations.AccessModifiers.Published
      End With
      schemaPropInfo.Add(applicationparametersPropInfo)

      listsqlPropInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      With listsqlPropInfo
        ' ListSQL has no ColumnName, and its own description calls it transient.
        .Name = "ListSQL"
        .Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
				.Caption = "List SQL"
				.Description = "This transient property displays the list SQL."

        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Published
      End With
      schemaPropInfo.Add(listsqlPropInfo)

      intPropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
      With intPropertyInfo
        ' DisplayOrder is likewise added without a ColumnName.
        .Name = "DisplayOrder"
        .Type = GetType(System.Int32)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Display Order"
        .Description = "This Property returns the Display Order "
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Published
      End With
      schemaPropInfo.Add(intPropertyInfo)

      ' Registration happens only once here, so a schema is never added to Schemas half built.
      Me.Schemas.Add(schemaPropInfo)


    End Sub

    #End Region

    #Region " Property Descriptors "

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim m As System.Reflection.MethodInfo
      Dim t As Type

      ' Resolves the concrete item type, so the descriptors come from whatever type the
      ' application maps the item interface to.
      t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserParameter))
      ' FlattenHierarchy lets GetMethod find a public shared PropertyDescriptors declared on a
      ' base class of that type, such as ReportingUserParameterBase.
      m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If m Is Nothing Then
         ' When no such method exists, this falls back to the standard TypeDescriptor listing,
         ' without the Bindable filter or the custom order.
         Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
         ' Invokes the shared method with no target and no arguments; its Object result is
         ' converted implicitly under Option Strict Off.
         Return m.Invoke(Nothing, Nothing)
      End If

    End Function

    #End Region


  End Class

End Namespace
