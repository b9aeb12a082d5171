' Exposes award nominee records as a bindable, serializable typed collection over the AWD_NOMINEE
' table, while the base collection class does the storing, filtering and loading. InitializeClass
' gives the collection a default name and resolves the concrete list and item types through App
' from their interfaces. InitializeSchema then uses the list interface set there to name a schema
' that maps each property to a column and declares the links to child and related collections. The
' typed members Item, Add, AddNew, CreateNew and Remove narrow the base members to IAwardNominee.
' Fill by id clears any earlier filter before loading.
Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Reflection
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace AwardInfo

  ''' <summary>
  ''' Serializable works with the deserialization constructor below so that instances can be rebuilt
  ''' from serialized data, and ListBindable and Bindable mark the collection for data binding.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)>
  <Description("A collection of Award Nominee objects")>
  <Bindable(True)>
  Public Class AwardNominees
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardNominees

#Region " Constructors "


    'Normal constructor
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
    Public Sub New()
      ' The base does all the work here. The CA2214 suppression above silences the analyzer rule
      ' against calling overridable members from a constructor, and it sits on the three
      ' non-serialization overloads.
      MyBase.New()
    End Sub

    'Overloaded constructor to create a self-filtering collection
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' The organization and unit ids reach the base unchanged, and nothing here checks or
      ' uppercases them, although the schema below limits both to 8 uppercase characters.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    'Overloaded constructor to create a lazy-loaded collection
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      ' The name and parent go to the base unchanged. InitializeClass only supplies a default name
      ' when Name is empty, so a name the base keeps from here is not overwritten.
      MyBase.New(Name, ParentObject)
    End Sub

    'Deserialization constructor
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' Takes the SerializationInfo and StreamingContext pair used by .NET runtime serialization
      ' and forwards both to the base, in line with the Serializable attribute on the class.
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Methods "

    'Initializes the class
    Protected Overrides Sub InitializeClass()
      ' A default name is applied only when Name is empty. An empty name becomes "AwardNominees",
      ' and a name already set stays as it is.
      If Name.Length = 0 Then Name = "AwardNominees"
      CALNENIXNamespace = NamespaceEnum.AwardInfo
      ' The interface must be assigned before the concrete type is looked up from it.
      ' InitializeSchema also reads _ListInterface.FullName for the schema name, so it depends on
      ' this method having run first.
      _ListInterface = GetType(IAwardNominees)
      ' The concrete list and item types are resolved at run time through App from the interfaces,
      ' rather than being named in this class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAwardNominee)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public ReadOnly Property Item(ByVal nIndex As Integer) As IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNominees.Item
      Get
        ' Out-of-range indexes return Nothing rather than throwing. With three items, indexes 0 to
        ' 2 return items, while -1 and 3 both return Nothing. And evaluates both comparisons,
        ' which costs nothing here because neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The base item is handed back as IAwardNominee, so the conversion to that interface
          ' happens at this point.
          Return MyBase.Item(nIndex)
        End If
        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal AwardNomineeId As Long)
      'Reset the filter
      Filter.Reset()
      ' The id is stored as a string under the schema property name AwardNomineeId, so 1042
      ' becomes "1042". Because the filter was reset first, no earlier criteria carry over into
      ' the fill that follows.
      Filter.Add("AwardNomineeId", CStr(AwardNomineeId))
      'Fill the Collection
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominee) As Integer Implements CALNENIX.API.AwardInfo.IAwardNominees.Add
      MyBase.Add(Item)
      ' The returned index is computed as Count - 1 after the base add. Adding to an empty
      ' collection returns 0, and adding to a collection of five items returns 5.
      Return Count - 1
    End Function
    Public Function AddNew() As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNominees.AddNew
      ' The base's new item is handed straight back, whereas CreateNew below also sets the
      ' new-object flag itself.
      Return MyBase.AddNew()
    End Function
    Public Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNominees.CreateNew
      Dim o As IBusinessObject = MyBase.BaseCreateNew()
      ' BaseCreateNew's result is typed only as IBusinessObject. It is flagged as new here, and
      ' the return narrows it to IAwardNominee, which is checked at run time.
      o.IsNewObjectFlag = True
      Return o
    End Function
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominee) Implements CALNENIX.API.AwardInfo.IAwardNominees.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' This is shared, so callers can get the item's property descriptors without an instance of
    ''' the collection or the item.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim l_Method As MethodInfo
      Dim l_Type As Type = App.GetAPITypeForInterface(GetType(IAwardNominee))
      ' Static, Public and FlattenHierarchy together also find a public shared PropertyDescriptors
      ' declared on a base class of the item type. GetMethod throws AmbiguousMatchException if
      ' more than one such overload exists.
      l_Method = l_Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If l_Method Is Nothing Then
        ' When the item type has no such method, the descriptors come from standard TypeDescriptor
        ' reflection over the concrete item type.
        Return TypeDescriptor.GetProperties(l_Type)
      End If
      ' The method is invoked with no target and no arguments, so the method found must be shared
      ' and parameterless, and its result is cast to PropertyDescriptorCollection.
      Return CType(l_Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

#End Region


#Region " Schema and Relations "

    'Initialize schema
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1800:DoNotCastUnnecessarily")>
    Protected Overrides Sub InitializeSchema()

      ' One schema describes the whole item. Value properties map to AWD_NOMINEE columns, and list
      ' properties describe related collections. The schema is registered only after every
      ' property has been added.
      Dim l_Schema As ISchema = New CALNENIX.API.Core.Schema

      ' The schema is named after the list interface's full name, which InitializeClass set, while
      ' the item caption and table name are fixed strings.
      l_Schema.Name = _ListInterface.FullName
      l_Schema.ItemCaption = "Award Nominee"
      l_Schema.TableName = "AWD_NOMINEE"
      l_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      Dim l_OrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Organization Id"
        .Description = "This value property displays the name of the organization."
        .IsValueType = True
        .IsRequired = True
        ' High fill priority is set on only two properties in this schema: this one and
        ' NomineeStatusDate.
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.High
        ' The limit is 8 characters, uppercased, and OrganizationUnitId below uses the same rules.
        ' Both ids lead the relationship pairs of five of the list properties further down.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      l_Schema.Add(l_OrganizationId)

      Dim l_OrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Organization Unit."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_OrganizationUnitId)

      Dim l_AwardNomineeId As New CALNENIX.API.Core.LongValuePropertyInfo
      With l_AwardNomineeId
        .Name = "AwardNomineeId"
        .ColumnName = "AWARD_NOMINEE_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Award Nominee Id"
        .Description = "This value property displays the Award Nominee Id."
        .IsValueType = True
        ' AwardNomineeId is the only property with a KeyPosition, so it alone forms the key. It is
        ' auto-numbered with the number generated upfront, and its range 0 to 999999999999
        ' excludes the negative values that AwardId accepts.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_AwardNomineeId)

      Dim l_AwardId As New CALNENIX.API.Core.LongValuePropertyInfo
      With l_AwardId
        .Name = "AwardId"
        .ColumnName = "AWARD_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Award Id"
        .Description = "This value property displays the Award Id."
        .IsValueType = True
        .IsRequired = True
        ' AwardId is a required plain value with no auto-numbering. Its range, -999999999999 to
        ' 999999999999, is the same as the one ConcurrencyId uses.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_AwardId)

      Dim l_MasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_MasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Master Customer Id"
        .Description = "This value property displays the Customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The maximum length is read from the runtime parameters through CInt when this schema is
        ' built, so no fixed length appears in this code. EmployerMasterCustomerId uses the same
        ' parameter and padding settings.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        ' Left padding with the character '0' puts zero characters ahead of the entered value, and
        ' the value is also uppercased like the other ids.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_MasterCustomerId)

      Dim l_SubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
      With l_SubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the Sub Customer Id."
        .IsValueType = True
        .IsRequired = True
        ' This property defaults to 0 within -999 to 999.
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_SubCustomerId)

      Dim l_NomineeStatusDate As New CALNENIX.API.Core.DateValuePropertyInfo
      With l_NomineeStatusDate
        .Name = "NomineeStatusDate"
        .ColumnName = "NOMINEE_STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Nominee Status Date"
        .Description = "This value property displays the Nominee Status Date."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.High
        ' App.ServerDateTime.Date is evaluated once, when this schema is built. The default
        ' therefore holds the server's date at that moment with the time part dropped, not the
        ' date at which each record is created.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
        .IsAvailableforAdvancedSearch = True
      End With
      l_Schema.Add(l_NomineeStatusDate)

      Dim l_AddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added this record."
        .IsValueType = True
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn below are not, so a
        ' record can be valid without any modification details.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      l_Schema.Add(l_AddedBy)

      Dim l_AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
      With l_AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Added On"
        .Description = "This value property displays the date when the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      l_Schema.Add(l_AddedOn)

      Dim l_ChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Changed By"
        .Description = "This value property displays the name of the user that last modified this record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      l_Schema.Add(l_ChangedBy)

      Dim l_ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
      With l_ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Changed On"
        .Description = "This value property displays the date when this record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      l_Schema.Add(l_ChangedOn)

      Dim l_ConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
      With l_ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' This property is required and defaults to 0, with the same ±999999999999 range as
        ' AwardId.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      l_Schema.Add(l_ConcurrencyId)

      Dim l_NomineeCreatedOnlineFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With l_NomineeCreatedOnlineFlag
        .Name = "NomineeCreatedOnlineFlag"
        .ColumnName = "NOMINEE_CREATED_ONLINE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "NomineeCreatedOnlineFlag"
        .Description = "This property will be set to Yes if the nominee is created online"
        .IsValueType = True
        ' This is a Boolean that defaults to False and takes the YES_NO type reference.
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      l_Schema.Add(l_NomineeCreatedOnlineFlag)

      Dim l_PointOfContactName As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_PointOfContactName
        ' The property name spells "Pointof" with a lower-case o, and the three other
        ' point-of-contact properties use the same spelling, so lookups by name must match it
        ' exactly.
        .Name = "PointofContactName"
        .ColumnName = "POINT_OF_CONTACT_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Point of Contact Name"
        .Description = ""
        .IsValueType = True
        ' None of the four point-of-contact properties sets IsRequired or MaxLength, so this
        ' schema leaves them optional and unbounded.
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      l_Schema.Add(l_PointOfContactName)

      Dim l_PointOfContactPhone As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_PointOfContactPhone
        .Name = "PointofContactPhone"
        .ColumnName = "POINT_OF_CONTACT_PHONE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Phone Number"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      l_Schema.Add(l_PointOfContactPhone)

      Dim l_PointOfContactEmailAddress As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_PointOfContactEmailAddress
        .Name = "PointofContactEmailAddress"
        .ColumnName = "POINT_OF_CONTACT_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Email Address"
        .Description = ""
        .IsValueType = True
        ' The pattern needs at least one character, then "@", then a run of word characters or
        ' hyphens, a dot and at least one more word character. Text with no dot after the part
        ' following "@" does not match.
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "EMAIL_ADDRESS"
      End With
      l_Schema.Add(l_PointOfContactEmailAddress)

      Dim l_PointOfContactEmployer As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_PointOfContactEmployer
        .Name = "PointofContactEmployer"
        .ColumnName = "POINT_OF_CONTACT_EMPLOYER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Employer"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      l_Schema.Add(l_PointOfContactEmployer)

      Dim l_TotalScore As New CALNENIX.API.Core.LongValuePropertyInfo
      With l_TotalScore
        .Name = "TotalScore"
        .ColumnName = "TOTAL_SCORE"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Total Score"
        .Description = ""
        .IsValueType = True
        ' TotalScore is a Long that defaults to 0. AverageScore and MedianScore below are Decimals
        ' that default to zero and share the CE_CREDIT type reference.
        .DefaultValue = 0
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "int"
      End With
      l_Schema.Add(l_TotalScore)

      Dim l_AverageScore As New CALNENIX.API.Core.DecimalValuePropertyInfo
      With l_AverageScore
        .Name = "AverageScore"
        .ColumnName = "AVERAGE_SCORE"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Average Score"
        .Description = ""
        .IsValueType = True
        .DefaultValue = 0.0
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CE_CREDIT"
      End With
      l_Schema.Add(l_AverageScore)

      Dim l_MedianScore As New CALNENIX.API.Core.DecimalValuePropertyInfo
      With l_MedianScore
        .Name = "MedianScore"
        .ColumnName = "MEDIAN_SCORE"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Median Score"
        .Description = ""
        .IsValueType = True
        .DefaultValue = 0.0
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CE_CREDIT"
      End With
      l_Schema.Add(l_MedianScore)

      Dim l_EmployerMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_EmployerMasterCustomerId
        .Name = "EmployerMasterCustomerId"
        .ColumnName = "EMPLOYER_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Employer Master Customer Id"
        .Description = "This value property displays the primary employer's master customer id"
        .IsValueType = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      l_Schema.Add(l_EmployerMasterCustomerId)

      Dim l_EmployerSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
      With l_EmployerSubCustomerId
        .Name = "EmployerSubCustomerId"
        .ColumnName = "EMPLOYER_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Employer Sub Customer Id"
        .Description = "This value property displays the primary employer's sub customer id"
        .IsValueType = True
        ' Only an upper bound of 999 is set here, with no default or minimum, unlike
        ' SubCustomerId's default of 0 and range of -999 to 999.
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      l_Schema.Add(l_EmployerSubCustomerId)

      Dim l_NomineeStatusCode As New CALNENIX.API.Core.CodePropertyInfo
      With l_NomineeStatusCode
        .Name = "NomineeStatusCode"
        .ColumnName = "NOMINEE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        ' The type is AppCode rather than a primitive, with CodeType as its property type. The two
        ' CodeParameters below carry the Subsystem value "AWD" and the Type value "NOMINEE_STATUS"
        ' for this property.
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Nominee Status"
        .Description = "This code property displays the Nominee Status Code."
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
        .Parameters.Add(New CodeParameter("Type", "NOMINEE_STATUS", False))

      End With
      l_Schema.Add(l_NomineeStatusCode)

      Dim l_Conditions As New CALNENIX.API.Core.ListPropertyInfo
      With l_Conditions
        .Name = "Conditions"
        .Type = GetType(IAwardNomineeConditions)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Conditions"
        .Description = "This list property displays the conditions for a nominee."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardNomineeConditions)
        .Relationship.MinOccurs = 0
        ' MaxOccurs is 0 for the six lists other than CustomerInfo and AwardProgram, and those two
        ' use 1.
        .Relationship.MaxOccurs = 0
        ' Each pair links a property of the nominee to the property of the same name in the child
        ' collection. All four pairs here are marked ParentToChild, and the CompositionAggregation
        ' type is shared with Nominations, Reviewers and NomineeRecognitions.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.CompositionAggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_Conditions)

      Dim l_Nominations As New CALNENIX.API.Core.ListPropertyInfo
      With l_Nominations
        .Name = "Nominations"
        .Type = GetType(IAwardNomineeNominations)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Nominations"
        .Description = "This list property displays the nominations for an award program."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardNomineeNominations)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Nominations uses the same four-part link and composition as Conditions, and only the
        ' target collection differs. Reviewers below follows the same pattern.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.CompositionAggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_Nominations)

      Dim l_Reviewers As New CALNENIX.API.Core.ListPropertyInfo
      With l_Reviewers
        .Name = "Reviewers"
        .Type = GetType(IAwardNomineeReviewers)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Reviewers"
        .Description = "This list property displays the reviewers for a nominee."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardNomineeReviewers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.CompositionAggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_Reviewers)

      Dim l_Customer As New CALNENIX.API.Core.ListPropertyInfo
      With l_Customer
        .Name = "CustomerInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Customer Info"
        .Description = "This list property displays the details for a nominee."
        .IsValueType = False
        ' The item type ICustomer differs from the target collection ICustomers. The link uses the
        ' customer pair MasterCustomerId and SubCustomerId with propagation None, unlike the
        ' ParentToChild pairs used for the award data.
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_Customer)

      Dim l_AwardProgram As New CALNENIX.API.Core.ListPropertyInfo
      With l_AwardProgram
        .Name = "AwardProgram"
        .Type = GetType(IAwardProgram)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Award Program"
        .Description = "This list property displays the details for an award program."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardPrograms)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' A program is matched by organization, unit and award, with no AwardNomineeId pair, and
        ' it is linked as an Aggregation rather than a composition.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_AwardProgram)

      Dim l_Recognitions As New CALNENIX.API.Core.ListPropertyInfo
      With l_Recognitions
        .Name = "Recognitions"
        .Type = GetType(IAwardProgramRecognitions)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Recognitions"
        .Description = "This list property displays the recognitions for a nominee."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardProgramRecognitions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Recognitions targets the program-level recognition collection, yet it adds
        ' AwardNomineeId to the three program pairs, and it is linked as an Aggregation.
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_Recognitions)

      Dim l_NomineeRecognitions As New CALNENIX.API.Core.ListPropertyInfo
      With l_NomineeRecognitions
        .Name = "NomineeRecognitions"
        .Type = GetType(IAwardNomineeRecognitions)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "NomineeRecognitions"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardNomineeRecognitions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' NomineeRecognitions is linked by AwardNomineeId alone.
        .Relationship.Add(New RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.CompositionAggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_NomineeRecognitions)

      Dim l_ReviewProcessList As New CALNENIX.API.Core.ListPropertyInfo
      With l_ReviewProcessList
        .Name = "ReviewProcessList"
        .Type = GetType(IAwardProgramAwardReviewProcessList)
        .PropertyType = Enumerations.PropertyTypeEnum.ListType
        .Caption = "Review Process List"
        .Description = ""
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IAwardProgramAwardReviewProcessList)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' The only link is AwardId with propagation None, so every nominee with the same AwardId
        ' matches the same review process entries.
        .Relationship.Add(New RelationshipPair("AwardId", "AwardId", True, ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_ReviewProcessList)

      Dim l_NomineeLastFirstName As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_NomineeLastFirstName
        ' NomineeLastFirstName, NomineeLabelName and IsEligibleForRecognition are the only value
        ' properties without a ColumnName, so none of them maps to an AWD_NOMINEE column. The two
        ' name properties also share the caption "Nominee Name".
        .Name = "NomineeLastFirstName"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Nominee Name"
        .Description = "This transient property returns LastFirstName for nominee."
        .IsValueType = True

        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_NomineeLastFirstName)

      Dim l_NomineeLabelName As New CALNENIX.API.Core.StringValuePropertyInfo
      With l_NomineeLabelName
        .Name = "NomineeLabelName"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "Nominee Name"
        .Description = "This transient property returns label name for nominee."
        .IsValueType = True

        .AccessModifier = Enumerations.AccessModifiers.Public
      End With
      l_Schema.Add(l_NomineeLabelName)

      Dim l_IsEligibleForRecognition As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With l_IsEligibleForRecognition
        .Name = "IsEligibleForRecognition"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueType
        .Caption = "IsEligibleForRecognition"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        ' This property defaults to False, like NomineeCreatedOnlineFlag.
        .DefaultValue = False
      End With
      l_Schema.Add(l_IsEligibleForRecognition)

      ' The finished schema joins the collection's Schemas only after all of its properties are in
      ' place.
      Schemas.Add(l_Schema)

    End Sub

#End Region

  End Class
End Namespace
