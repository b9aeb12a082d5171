' Provides a strongly typed list of reporting user setup records on top of the shared
' business-object collection. InitializeClass gives the list a default name and namespace, and it
' resolves the concrete list and item types at runtime from their interfaces through Global.App.
' InitializeSchema describes the backing table: its columns, the two-part key of Application and
' SetupCode, its code-lookup columns and its two child lists. That schema is then registered in
' Schemas. Item, Add, AddNew, CreateNew and Remove cast between the item interface and
' IBusinessObject, then hand the work to the base collection. Fill(Application, SetupCode)
' rebuilds the shared Filter from the two key values before running the base Fill.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ReportingInfo
''' <summary>
''' A collection of ReportingUserSetupBase objects.
''' </summary>
<Serializable(), _
 System.ComponentModel.Description("A collection of ReportingUserSetupBase objects."), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.ListBindable(True)> _
Public Class ReportingUserSetupBases
Inherits CALNENIX.API.Core.BusinessObjectCollection
Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases

  ''' <summary>
  ''' Create a new instance of this object
  ''' </summary>
  Public Sub New()
    ' Leaves all setup to the base; the default list name is applied afterwards by InitializeClass
    ' only if Name is still empty.
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Create a new instance of a ReportingUserSetupBases object
  ''' </summary>
  ''' <param name="OrgId"></param>
  ''' <param name="OrgUnitId"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    ' Hands the organisation and organisation unit identifiers to the base collection unchanged;
    ' this class does nothing further with them.
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Create a new instance of this object
  ''' </summary>
  ''' <param name="Name"></param>
  ''' <param name="ParentObject"></param>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    ' Passes a name and owning object to the base; because InitializeClass only replaces an empty
    ' Name, a non-empty name given here is kept.
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Create a new instance of this object
  ''' </summary>
  ''' <param name="info"></param>
  ''' <param name="context"></param>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' Deserialization constructor matching the SerializationInfo/StreamingContext signature, so a
    ' serialized list can be rebuilt; restoring its state is left entirely to the base.
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' Initializes the obect
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeClass()

    ' The default name is used only when no name has been set, so a caller-supplied name such as
    ' one passed to the Name/ParentObject constructor is not overwritten.
    If Name.Length = 0 Then
      Name = "ReportingUserSetupBases"
    End If
    ' Tags the list with the ReportingInfo namespace alongside the list and item type pointers set
    ' below.
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
    ' The interface must be assigned before the next line, because the concrete list type is
    ' looked up from this field.
    _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupBases)   'pointer to the interface
    ' The concrete list class is not fixed here; it is whatever type Global.App maps the interface
    ' to at runtime.
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)          'pointer to the type
    ' The item interface is set first for the same reason, since the item type on the next line is
    ' resolved from it.
    _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingUserSetupBase)
    ' The resolved item type depends on the Global.App mapping, so changing that mapping changes
    ' what objects this list holds without touching this file.
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

  End Sub

  ''' <summary>
  ''' Required to be read-only
  ''' </summary>
  ''' <param name="nIndex"></param>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserSetupBase Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.Item
    Get
      ' Out-of-range indexes return Nothing instead of throwing; for example, with three items,
      ' index 3 or -1 yields Nothing while 0 to 2 return items. The bound is checked against
      ' Items.Count.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        ' DirectCast succeeds only if the stored object implements IReportingUserSetupBase; any
        ' other object in the list would raise an InvalidCastException here.
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingUserSetupBase)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Fill this object list based on the filtered criteria
  ''' </summary>
  ''' <remarks></remarks>
  Public Overridable Overloads Sub Fill(Application as String, ByVal SetupCode As String) Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.Fill
    ' Reset is called before the criteria are added so that each call builds the filter afresh
    ' from just these two values.
    Filter.Reset()
    ' The filter keys "Application" and "SetupCode" match the property names declared in
    ' InitializeSchema, which hold key positions 1 and 2. Together they select by the full
    ' composite key.
    Filter.Add("Application", Application)
    Filter.Add("SetupCode", SetupCode)
    ' The parameterless base Fill performs the load, using the Filter just built.
    Fill()
  End Sub

  ''' <summary>
  ''' Add a new instance of this object to the collection
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetupBase) As Integer Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.Add
    ' The item is passed as IBusinessObject, so it must implement that interface as well as
    ' IReportingUserSetupBase, or the cast fails.
    MyBase.Add(DirectCast(Item, IBusinessObject))
    ' The returned index is the last position in the list, which assumes the base Add appends. For
    ' example, if the list holds four items after the call, the result is 3.
    Return Me.Count - 1
  End Function
  
  ''' <summary>
  ''' Add a new instance of this object to the collection
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserSetupBase Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.AddNew
    ' Creation and insertion are done by the base AddNew; this overload only narrows the result to
    ' the item interface.
    Return DirectCast(MyBase.AddNew(), CALNENIX.API.ReportingInfo.IReportingUserSetupBase)
  End Function
  
  ''' <summary>
  ''' Create a new instance of this object
  ''' </summary>
  ''' <returns></returns>
  Public Overloads Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserSetupBase Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.CreateNew
    ' Unlike AddNew, this method does not call Add, so the created object is not placed in the
    ' list by this method.
    Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
    ' The object is marked as new before it is returned, so it is flagged from the start without
    ' the caller having to do so.
    NewObject.IsNewObjectFlag = True
    ' CType requires the object built by the base to implement IReportingUserSetupBase.
    Return CType(NewObject, CALNENIX.API.ReportingInfo.IReportingUserSetupBase)
  End Function


  ''' <summary>
  ''' Remove an instance of this object from the collection
  ''' </summary>
  ''' <param name="Item"></param>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetupBase) Implements CALNENIX.API.ReportingInfo.IReportingUserSetupBases.Remove
    ' Removal is done by the base collection; the item must also implement IBusinessObject for the
    ' cast to succeed.
    MyBase.Remove(DirectCast(Item, IBusinessObject))
  End Sub


  ''' <summary>
  ''' Initializes the schema object
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' One shared ValuePropertyInfo variable is reused for each column; the subtype is chosen per
    ' column and narrowed with CType wherever subtype-only settings such as MaxLength or MinValue
    ' are needed.
    Dim objSchemaInfo As Core.ISchema
    Dim objPropertyInfo As ValuePropertyInfo
    Dim objListPropertyInfo As ListPropertyInfo

    objSchemaInfo = New Core.Schema
    ' The schema is named after the list interface, for example
    ' "CALNENIX.API.ReportingInfo.IReportingUserSetupBases", not after this class.
    objSchemaInfo.Name = Me._ListInterface.FullName
    ' ItemCaption is the readable name of a single record, while the schema name above identifies
    ' the list interface.
    objSchemaInfo.ItemCaption = "Reporting User Setup Base"
    ' All columns below belong to the TRS_USER_SETUP_BASE table, which is declared as a table
    ' rather than another database object type.
    objSchemaInfo.TableName = "TRS_USER_SETUP_BASE"
    objSchemaInfo.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

    '--------------------------------------------------
    'ValueProperty: Application
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' Application is the first part of the composite key together with SetupCode; it is required
    ' and is limited to 120 characters.
    objPropertyInfo.Name = "Application"
    objPropertyInfo.ColumnName = "APPLICATION"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Application"
    objPropertyInfo.Description = "This list property displays the application."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.IsRequired = True
    ' Key positions order the key columns: Application is 1 and SetupCode, declared further down,
    ' is 2.
    objPropertyInfo.KeyPosition = 1
    ' MaxLength exists only on StringValuePropertyInfo, so the variable typed as the base
    ' ValuePropertyInfo is cast before setting it.
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 120
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    ' TypeRef names the domain type of the column; the Application and ParentApplication columns
    ' use different domain types and different lengths (120 and 12).
    objPropertyInfo.TypeRef = "APPLICATION_CODE_MEDIUM"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: PrinterName
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' PrinterName is optional, since IsRequired is not set, and is limited to 30 characters.
    objPropertyInfo.Name = "PrinterName"
    objPropertyInfo.ColumnName = "PRINTER_NAME"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Printer"
    objPropertyInfo.Description = "This list property displays the name of the printer the report will print on."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 30
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "TABLE_VIEW_NAME"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: Description
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' Description is optional and limited to 255 characters.
    objPropertyInfo.Name = "Description"
    objPropertyInfo.ColumnName = "DESCRIPTION"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Description"
    objPropertyInfo.Description = "This value property displays the description."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 255
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "LONG_DESCRIPTION"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: HelpText
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' HelpText is optional and allows up to 2000 characters, the longest text column in this
    ' schema.
    objPropertyInfo.Name = "HelpText"
    objPropertyInfo.ColumnName = "HELP_TEXT"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Help Text"
    objPropertyInfo.Description = "This value property displays the help text."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 2000
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "COMMENTS_LONG"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: JobPriority
    '--------------------------------------------------
    objPropertyInfo = New Core.IntegerValuePropertyInfo
    ' JobPriority is declared with an IntegerValuePropertyInfo, so the MinValue/MaxValue casts
    ' below target that subtype.
    objPropertyInfo.Name = "JobPriority"
    objPropertyInfo.ColumnName = "JOB_PRIORITY"
    objPropertyInfo.Type = GetType(Integer)
    objPropertyInfo.Caption = "Job Priority"
    objPropertyInfo.Description = "This value property displays the job's priority."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    ' The range is symmetric around zero: any value from -999 to 999 inclusive is allowed, so both
    ' negative and positive priorities fit.
    CType(objPropertyInfo, Core.IntegerValuePropertyInfo).MinValue = -999
    CType(objPropertyInfo, Core.IntegerValuePropertyInfo).MaxValue = 999
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "numeric"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: ParentApplication
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' ParentApplication allows 12 characters, and the capitalization rule on it is upper case.
    objPropertyInfo.Name = "ParentApplication"
    objPropertyInfo.ColumnName = "PARENT_APPLICATION"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Parent Application"
    objPropertyInfo.Description = "This value property displays the parent application."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 12
    ' The upper-case rule applies only to this column and to the two user-id columns; Application
    ' and the other text columns carry no capitalization rule.
    CType(objPropertyInfo, Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "APPLICATION_CODE"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'ValueProperty: LinkActiveFlag
    '--------------------------------------------------
    objPropertyInfo = New Core.BooleanValuePropertyInfo
    ' The four flag columns use BooleanValuePropertyInfo with the shared YES_NO domain type, and
    ' none of them is marked required.
    objPropertyInfo.Name = "LinkActiveFlag"
    objPropertyInfo.ColumnName = "LINK_ACTIVE_FLAG"
    objPropertyInfo.Type = GetType(Boolean)
    objPropertyInfo.Caption = "Link Active"
    objPropertyInfo.Description = "This value property allows for the setting of the Link Active flag."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "YES_NO"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------
    'ValueProperty: PublicFlag
    '--------------------------------------
    objPropertyInfo = New Core.BooleanValuePropertyInfo
    objPropertyInfo.Name = "PublicFlag"
    objPropertyInfo.ColumnName = "PUBLIC_FLAG"
    objPropertyInfo.Type = GetType(Boolean)
    objPropertyInfo.Caption = "Public"
    objPropertyInfo.Description = "This value property allows for the setting of the Public flag."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "YES_NO"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------
    'ValueProperty: PurgeJobFlag
    '--------------------------------------
    objPropertyInfo = New Core.BooleanValuePropertyInfo
    objPropertyInfo.Name = "PurgeJobFlag"
    objPropertyInfo.ColumnName = "PURGE_JOB_FLAG"
    objPropertyInfo.Type = GetType(Boolean)
    objPropertyInfo.Caption = "Purge Job"
    objPropertyInfo.Description = "This value property allows for the setting of the Purge Job flag."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "YES_NO"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------
    'ValueProperty: DefaultFlag
    '--------------------------------------
    objPropertyInfo = New Core.BooleanValuePropertyInfo
    objPropertyInfo.Name = "DefaultFlag"
    objPropertyInfo.ColumnName = "DEFAULT_FLAG"
    objPropertyInfo.Type = GetType(Boolean)
    objPropertyInfo.Caption = "Default"
    objPropertyInfo.Description = "This value property allows for the setting of the Default flag."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "YES_NO"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'SystemValueProperty: AddedBy
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' AddedBy is required and upper-cased, up to 20 characters; its companion ChangedBy has the
    ' same limits but is not required.
    objPropertyInfo.Name = "AddedBy"
    objPropertyInfo.ColumnName = "ADDOPER"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Added by"
    objPropertyInfo.Description = "This value property displays the name of the person who added the record."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.IsRequired = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 20
    CType(objPropertyInfo, Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "USER_ID"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'SystemValueProperty: AddedOn
    '--------------------------------------------------
    objPropertyInfo = New Core.DateValuePropertyInfo
    ' The date audit columns map to ADDDATE and MODDATE with the datetime domain type and carry no
    ' range limits.
    objPropertyInfo.Name = "AddedOn"
    objPropertyInfo.ColumnName = "ADDDATE"
    objPropertyInfo.Type = GetType(Date)
    objPropertyInfo.Caption = "Added on"
    objPropertyInfo.Description = "This value property displays the date the record was added."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "datetime"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'SystemValueProperty: ChangedBy
    '--------------------------------------------------
    objPropertyInfo = New Core.StringValuePropertyInfo
    ' ChangedBy uses the same USER_ID domain type and 20-character limit as AddedBy.
    objPropertyInfo.Name = "ChangedBy"
    objPropertyInfo.ColumnName = "MODOPER"
    objPropertyInfo.Type = GetType(String)
    objPropertyInfo.Caption = "Modified by"
    objPropertyInfo.Description = "This value property displays the name of the person who last modified the record."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.StringValuePropertyInfo).MaxLength = 20
    CType(objPropertyInfo, Core.StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "USER_ID"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'SystemValueProperty: ChangedOn
    '--------------------------------------------------
    objPropertyInfo = New Core.DateValuePropertyInfo
    objPropertyInfo.Name = "ChangedOn"
    objPropertyInfo.ColumnName = "MODDATE"
    objPropertyInfo.Type = GetType(Date)
    objPropertyInfo.Caption = "Modified on"
    objPropertyInfo.Description = "This value property displays the date the record was last modified."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "datetime"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'SystemValueProperty: ConcurrencyId
    '--------------------------------------------------
    objPropertyInfo = New Core.LongValuePropertyInfo
    ' ConcurrencyId uses a LongValuePropertyInfo, so the range below needs the Long casts.
    objPropertyInfo.Name = "ConcurrencyId"
    objPropertyInfo.ColumnName = "CONCURRENCY_ID"
    objPropertyInfo.Type = GetType(Long)
    objPropertyInfo.Caption = "Concurrency ID"
    objPropertyInfo.Description = "This value property displays the concurrency ID."
    objPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
    objPropertyInfo.IsValueType = True
    CType(objPropertyInfo, Core.LongValuePropertyInfo).MinValue = 0
    ' The upper bound of twelve nines is too large for an Integer, which is why this column is
    ' typed Long; the allowed range is 0 to 999999999999 inclusive.
    CType(objPropertyInfo, Core.LongValuePropertyInfo).MaxValue = 999999999999
    objPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objPropertyInfo.TypeRef = "CONCURRENCY_ID"
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objPropertyInfo)

    '--------------------------------------------------
    'Code Property: SetupCode
    '--------------------------------------------------
    Dim objCodePropertyInfo As CodePropertyInfo
    ' A separate CodePropertyInfo variable is used because code properties carry lookup parameters
    ' that value properties do not.
    objCodePropertyInfo = New CodePropertyInfo
    objCodePropertyInfo.Name = "SetupCode"
    objCodePropertyInfo.ColumnName = "SETUP_CODE"
    objCodePropertyInfo.IsValueType = True
    objCodePropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.CodeValueProperty
    ' Code columns are typed AppCode rather than String, and the lookup they use is selected by
    ' the Subsystem and Type parameters added below.
    objCodePropertyInfo.Type = GetType(AppCode)
    objCodePropertyInfo.Caption = "Setup Code"
    objCodePropertyInfo.Description = "Setup Code"
    ' SetupCode is the second key part and is required, matching the second criterion used by
    ' Fill.
    objCodePropertyInfo.KeyPosition = 2
    objCodePropertyInfo.IsRequired = True
    objCodePropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    ' The Subsystem parameter is "TRS" for all three code columns; only the Type parameter
    ' differs: SETUP, JOB_QUEUE and PARENT_SETUP.
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Type", "SETUP", False))
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objCodePropertyInfo)

    objCodePropertyInfo = New CodePropertyInfo
    ' JobQueue has no key position and is not required, unlike SetupCode.
    objCodePropertyInfo.Name = "JobQueue"
    objCodePropertyInfo.ColumnName = "JOB_QUEUE"
    objCodePropertyInfo.IsValueType = True
    objCodePropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.CodeValueProperty
    objCodePropertyInfo.Type = GetType(AppCode)
    objCodePropertyInfo.Caption = "Job Queue"
    objCodePropertyInfo.Description = "Job Queue"
    objCodePropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Type", "JOB_QUEUE", False))
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objCodePropertyInfo)

    objCodePropertyInfo = New CodePropertyInfo
    ' ParentSetupCode uses the same subsystem as SetupCode but a different Type, PARENT_SETUP, so
    ' the two columns use different lookups.
    objCodePropertyInfo.Name = "ParentSetupCode"
    objCodePropertyInfo.ColumnName = "PARENT_SETUP_CODE"
    objCodePropertyInfo.IsValueType = True
    objCodePropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.CodeValueProperty
    objCodePropertyInfo.Type = GetType(AppCode)
    objCodePropertyInfo.Caption = "Parent Setup Code"
    objCodePropertyInfo.Description = "Parent Setup Code"
    objCodePropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
    objCodePropertyInfo.Parameters.Add(New CodeParameter("Type", "PARENT_SETUP", False))
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objCodePropertyInfo)

    '--------------------------------------------------
    'ListProperty: User File Bases
    '--------------------------------------------------
    objListPropertyInfo = New ListPropertyInfo
    ' FileBases links each setup record to its user file bases, declared as an aggregation typed
    ' by the IReportingUserFileBases interface.
    objListPropertyInfo.Name = "FileBases"
    objListPropertyInfo.Type = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserFileBases)
    objListPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ListProperty
    ' The caption is left empty, while the description still explains the list.
    objListPropertyInfo.Caption = ""
    objListPropertyInfo.Description = "This list property displays the file bases."
    objListPropertyInfo.IsValueType = False
    ' The target collection is given as an interface, matching the way this class resolves its own
    ' types through Global.App.
    objListPropertyInfo.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserFileBases)
    objListPropertyInfo.Relationship.MinOccurs = 0
    objListPropertyInfo.Relationship.MaxOccurs = 0
    ' Each pair maps a parent property to the same-named child property with Inbound propagation.
    ' Both key parts, Application and SetupCode, take part, so child rows match on the full
    ' composite key.
    objListPropertyInfo.Relationship.Add(New RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Inbound))
    objListPropertyInfo.Relationship.Add(New RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.Inbound))
    objListPropertyInfo.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Aggregation
    objListPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objListPropertyInfo)

    '--------------------------------------------------
    'ListProperty: User Parameter Bases
    '--------------------------------------------------
    objListPropertyInfo = New ListPropertyInfo
    ' ParameterBases is declared the same way as FileBases, with the same two key pairs, but
    ' targets the user parameter bases interface.
    objListPropertyInfo.Name = "ParameterBases"
    objListPropertyInfo.Type = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserParameterBases)
    objListPropertyInfo.PropertyType = Enumerations.PropertyTypeEnum.ListProperty
    objListPropertyInfo.Caption = ""
    objListPropertyInfo.Description = "This list property displays the parameter bases."
    objListPropertyInfo.IsValueType = False
    objListPropertyInfo.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserParameterBases)
    objListPropertyInfo.Relationship.MinOccurs = 0
    objListPropertyInfo.Relationship.MaxOccurs = 0
    ' The same two key pairs as FileBases are used, so both child lists are tied to the parent by
    ' Application and SetupCode.
    objListPropertyInfo.Relationship.Add(New RelationshipPair("Application", "Application", True, Enumerations.ValuePropogationFlags.Inbound))
    objListPropertyInfo.Relationship.Add(New RelationshipPair("SetupCode", "SetupCode", True, Enumerations.ValuePropogationFlags.Inbound))
    objListPropertyInfo.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Aggregation
    objListPropertyInfo.AccessModifier = Enumerations.AccessModifiers.Public
    ' This is the last property added before the finished schema is stored in Schemas.
    CType(objSchemaInfo, Core.IPropertyInfoList).Add(objListPropertyInfo)

    'Store this schema object in the collection
    Schemas.Add(objSchemaInfo)
  End Sub

  ''' <summary>
  ''' Returns a property descriptor collection for the object
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Shadows hides the base PropertyDescriptors, so callers using this class get descriptors for
    ' the item type rather than for the collection.
    Dim CustomMethod As System.Reflection.MethodInfo
    Dim tp As Type
    ' The item type is resolved at call time through the same interface mapping InitializeClass
    ' uses, so the result follows whatever concrete type Global.App supplies.
    tp = Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.ReportingInfo.IReportingUserSetupBase))
    ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of the
    ' item type be found as well as one on the type itself.
    CustomMethod = tp.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
    If CustomMethod Is Nothing Then
      ' With no such method, the standard component-model descriptors for the item type are
      ' returned.
      Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
    Else
      ' The method is invoked with no instance and no arguments, so a custom PropertyDescriptors
      ' must be static and take no parameters. Its result must be a PropertyDescriptorCollection
      ' for the DirectCast to succeed.
      Return DirectCast(CustomMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

End Class
End Namespace
