' Provides a typed, data-bindable collection of standard-letter business objects stored in the
' APP_STANDARD_LETTER table, built on BusinessObjectCollection. InitializeClass names the
' collection and resolves the concrete list and item types from their interfaces through
' [Global].App.GetAPITypeForInterface. InitializeSchema builds one Schema that maps properties to
' columns, marks a three-part key, sets code lookups, links a dependent customer-activities list
' and adds two properties with no column. The three-argument Fill loads data by resetting the
' shared Filter, adding key criteria and then calling the parameterless Fill. The typed Add,
' AddNew, CreateNew, Remove and Item members wrap the base collection and cast its results to
' IApplicationStandardLetter.
Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace ApplicationInfo
#Region "ApplicationStandardLetters Class"
  ''' <summary>
  ''' ApplicationStandardLetters implements the IApplicationStandardLetters business object collection class which reflects data in the APP_STANDARD_LETTER table. 
  ''' </summary>
  ''' <remarks></remarks>
  <System.Serializable()> _
  <Global.System.ComponentModel.Description("A collection of ApplicationStandardLetter objects.")> _
  <Global.System.ComponentModel.ListBindable(True)> _
  <Global.System.ComponentModel.Bindable(True)> _
  Partial Public Class ApplicationStandardLetters
    Inherits BusinessObjectCollection
    Implements IApplicationStandardLetters

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a collection for one organization and org unit by handing both ids to the base
    ''' constructor unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a collection that is named and owned by a parent business object. InitializeClass
    ''' keeps any name that is already non-empty, so a name given here is not replaced by the
    ''' default.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, needed because the class is marked Serializable; it forwards
    ''' the serialized data to the base class unchanged.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes the Name of the Collection class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced, so a name already set, for example through the named
      ' constructor, survives.
      If Me.Name.Length = 0 Then
        Me.Name = "ApplicationStandardLetters"
      End If
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
      _ListInterface = GetType(IApplicationStandardLetters)
      ' Each interface field is assigned before the type lookup that reads it, so the concrete
      ' list and item types are always resolved from the interfaces set just above.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IApplicationStandardLetter)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' This function enables the bracket access the collection object, e.g., ApplicationStandardLetters(nIndex)
    ''' </summary>
    ''' <returns>IApplicationStandardLetter</returns>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property Item(nIndex As Integer) As IApplicationStandardLetter
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 are cast and returned, while -1 or 3 give Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IApplicationStandardLetter)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' The Fill method takes in parameters, assigns the values to the filter criteria, and calls the Fill method.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(LetterId As String, OrganizationId As String, OrganizationUnitId As String) Implements CALNENIX.API.ApplicationInfo.IApplicationStandardLetters.Fill
      ' Reset clears criteria left by an earlier Fill, so they cannot narrow this load. The keys
      ' added below use the schema property names LetterId, OrganizationUnitId and OrganizationId,
      ' not the column names.
      Filter.Reset()
      Filter.Add("LetterId", LetterId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("OrganizationId", OrganizationId)
      ' The parameterless Fill runs the load, using the Filter built just above.
      Fill()
    End Sub

    ''' <summary>
    ''' The Add(Item) method adds an Item object to the collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Function Add(Item As IApplicationStandardLetter) As Integer
      ' The index is computed as Count - 1 after the base Add. On an empty collection, Count
      ' becomes 1 and 0 is returned. Because the method uses Shadows, a caller holding a base-type
      ' reference reaches the base Add instead.
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' The AddNew() method adds a new Item object to the collection.
    ''' </summary>
    ''' <returns>IApplicationStandardLetter</returns>
    ''' <remarks></remarks>
    Public Shadows Function AddNew() As IApplicationStandardLetter
      ' DirectCast throws InvalidCastException if the base returns an object that does not
      ' implement IApplicationStandardLetter. Nothing passes through as Nothing.
      Return DirectCast(MyBase.AddNew, IApplicationStandardLetter)
    End Function

    ''' <summary>
    ''' The CreateNew() method returns a new and unpopulated Item object to the user.
    ''' </summary>
    ''' <returns>IApplicationStandardLetter</returns>
    ''' <remarks></remarks>
    Public Function CreateNew() As IApplicationStandardLetter
      ' The flag is set on the object returned by BaseCreateNew. AddNew, by contrast, relies
      ' entirely on MyBase.AddNew and sets no flag itself.
      Dim oBusinessObject As IBusinessObject = MyBase.BaseCreateNew
      oBusinessObject.IsNewObjectFlag = True
      Return DirectCast(oBusinessObject, IApplicationStandardLetter)
    End Function

    ''' <summary>
    ''' Use the Remove(Item) method to remove an item from the collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(Item As IApplicationStandardLetter)
      ' Uses Shadows like Add, so only callers typed as this class reach this overload.
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' This method is used to initialize the schema properties.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeSchema()

      Dim oActiveFlag As BooleanValuePropertyInfo
      Dim oAddedBy As StringValuePropertyInfo
      Dim oAddedOn As DateValuePropertyInfo
      Dim oChangedBy As StringValuePropertyInfo
      Dim oChangedOn As DateValuePropertyInfo
      Dim oConcurrencyId As LongValuePropertyInfo
      Dim oCustomerActivities As ListPropertyInfo
      Dim oFileName, oLetterId As StringValuePropertyInfo
      Dim oLetterTypeCode As CodePropertyInfo
      Dim oLetterDescription As StringValuePropertyInfo
      Dim oSubsystem As CodePropertyInfo
      Dim oPersonalizedFlag As BooleanValuePropertyInfo
      Dim oViewName As CodePropertyInfo
      Dim oOrganizationUnitId, oOrganizationId As StringValuePropertyInfo
      Dim oCanChangeFile, oUpdateLastUsedAcsFlag As BooleanValuePropertyInfo
      Dim oFullLocalPath As StringValuePropertyInfo
      Dim oSchema As ISchema

      ' The schema is keyed by the list interface's full name and describes the table. It takes
      ' effect only once it is added to Schemas at the end of this method.
      oSchema = New Schema
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Application Standard Letter"
      oSchema.TableName = "APP_STANDARD_LETTER"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '  Property: FileName
      oFileName = New StringValuePropertyInfo
      With oFileName
        .Name = "FileName"
        .ColumnName = "FILE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "File Name"
        .Description = "This value property displays the file name."
        .IsValueType = True
        .IsRequired = True
        ' FileName is required and limited to 40 characters. TypeRef names the shared data type
        ' definition FILE_NAME.
        .MaxLength = 40
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FILE_NAME"
      End With
      oSchema.Add(oFileName)

      '  Property: LetterDescription
      oLetterDescription = New StringValuePropertyInfo
      With oLetterDescription
        .Name = "LetterDescription"
        .ColumnName = "LETTER_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Description"
        .Description = "This value property displays the letter's description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Public
        ' The description allows up to 255 characters and is one of the properties marked as
        ' usable in advanced search.
        .TypeRef = "LONG_DESCRIPTION"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oLetterDescription)

      '  Property: ActiveFlag
      oActiveFlag = New BooleanValuePropertyInfo
      With oActiveFlag
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Is Active?"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        ' New letters start out active unless the caller clears this flag.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oActiveFlag)

      '  Property: PersonalizedFlag
      oPersonalizedFlag = New BooleanValuePropertyInfo
      With oPersonalizedFlag
        .Name = "PersonalizedFlag"
        .ColumnName = "PERSONALIZED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Is Personalized?"
        .Description = "This value property allows for the setting of the Personalized flag."
        .IsValueType = True
        ' PersonalizedFlag also defaults to True, while UpdateLastUsedAcsFlag below defaults to
        ' False.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oPersonalizedFlag)

      '  Property: AddedBy
      oAddedBy = New StringValuePropertyInfo
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required and stored in uppercase with at most 20 characters. ChangedBy below
        ' has the same length and case rule but is not required.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedBy)

      '  Property: AddedOn
      oAddedOn = New DateValuePropertyInfo
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        ' AddedOn and ChangedOn both use the datetime TypeRef and have no required or range
        ' setting.
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOn)

      '  Property: ChangedBy
      oChangedBy = New StringValuePropertyInfo
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedBy)

      '  Property: ChangedOn
      oChangedOn = New DateValuePropertyInfo
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOn)

      '  Property: ConcurrencyId
      oConcurrencyId = New LongValuePropertyInfo
      With oConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID No"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' The range 0 to 999999999999 (twelve digits) is beyond the Integer maximum of 2147483647,
        ' which is why this property is typed Long.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oConcurrencyId)

      '  Property: LetterId
      oLetterId = New StringValuePropertyInfo
      With oLetterId
        .Name = "LetterId"
        .ColumnName = "LETTER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Letter ID"
        .Description = "This value property displays the letter ID."
        .IsValueType = True
        .IsRequired = True
        ' LetterId is first in the composite key (LetterId 1, OrganizationId 2, OrganizationUnitId
        ' 3). Like the other key parts, it is read-only on update, and it alone has a
        ' PropertySequenceNumber.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .PropertySequenceNumber = 1
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oLetterId)

      '  Property: OrganizationUnitId
      oOrganizationUnitId = New StringValuePropertyInfo
      With oOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsReadOnly.OnUpdate = True
        ' Although it is added to the schema before OrganizationId, this property has KeyPosition
        ' 3, which places it after OrganizationId's 2.
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oOrganizationUnitId)

      '  Property: OrganizationId
      oOrganizationId = New StringValuePropertyInfo
      With oOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 2
        .MaxLength = 8
        ' Org ids are uppercased and limited to 8 characters, matching the org unit id above, and
        ' both use the ORG TypeRef.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
        .IsAvailableforAdvancedSearch = True
      End With
      oSchema.Add(oOrganizationId)

      '  Property: UpdateLastUsedAcsFlag
      oUpdateLastUsedAcsFlag = New BooleanValuePropertyInfo
      With oUpdateLastUsedAcsFlag
        .Name = "UpdateLastUsedAcsFlag"
        .ColumnName = "UPDATE_LAST_USED_ACS_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "UpdateLastUsedAcsFlag"
        .Description = "This value property allows for the setting of UpdateLastUsedAcsFlag"
        .IsValueType = True
        ' This flag is the only column-mapped flag here that defaults to False.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oUpdateLastUsedAcsFlag)

      ' Code Property LetterTypeCode
      oLetterTypeCode = New CodePropertyInfo
      With oLetterTypeCode
        .Name = "LetterTypeCode"
        .ColumnName = "LETTER_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        ' Code properties take their type from a code class (AppCode here) rather than a
        ' primitive. The lookup is narrowed by the parameters added below.
        .Type = GetType(AppCode)
        .Caption = "Letter Type"
        .Description = "This code property displays the Letter Type code."
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .IsAvailableforAdvancedSearch = True

        .AccessModifier = AccessModifiers.Public
        ' The lookup gets two parameters: one named Subsystem with its flag True, and a literal
        ' LETTER_TYPE with its flag False.
        .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
        .Parameters.Add(New CodeParameter("Type", "LETTER_TYPE", False))

      End With
      oSchema.Add(oLetterTypeCode)

      'Code Property ViewName
      oViewName = New CodePropertyInfo
      With oViewName
        .Name = "ViewName"
        .ColumnName = "VIEW_NAME"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(MetaViewList)
        .Caption = "View Name"
        .Description = "This code property displays the View Name code."
        ' Unlike LetterTypeCode and Subsystem, ViewName is not required, but it is still read-only
        ' on update.
        .IsReadOnly.OnUpdate = True

        .AccessModifier = AccessModifiers.Public
        ' The view list is narrowed by a single fixed APPLICATION parameter.
        .Parameters.Add(New CodeParameter("APPLICATION", "MRM004", False))

      End With
      oSchema.Add(oViewName)

      'Code Property Subsystem
      oSubsystem = New CodePropertyInfo
      With oSubsystem
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppSubsystem)
        .Caption = "Subsystem"
        .Description = "This code property displays the subsystem code."
        .IsRequired = True
        .IsReadOnly.OnUpdate = True

        .AccessModifier = AccessModifiers.Public

        ' A new record's subsystem starts as "APP". The field is required and cannot be changed on
        ' update.
        .DefaultValue = "APP"
      End With
      oSchema.Add(oSubsystem)

      'List Property CustomerActivities
      oCustomerActivities = New ListPropertyInfo
      With oCustomerActivities
        .Name = "CustomerActivities"
        ' This list property has no ColumnName. Its contents come from the related
        ' ICustomerActivities collection, not from a column of this table.
        .Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the customer activities."
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerActivities)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' The three pairs match the three key properties by the same names. Each is flagged
        ' ParentToChild, so the letter's key values are passed to the dependent activities.
        .Relationship.Add(New RelationshipPair("LetterId", "LetterId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ParentToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.DependentTypedList

        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oCustomerActivities)

      '  Property: CanChangeFile
      oCanChangeFile = New BooleanValuePropertyInfo
      With oCanChangeFile
        .Name = "CanChangeFile"
        ' CanChangeFile has no ColumnName, unlike the data properties above. It defaults to True.
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Can Change File"
        .Description = "This transient property indicates whether the File Name can be changed."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .DefaultValue = True
      End With
      oSchema.Add(oCanChangeFile)

      '  Property: FullLocalPath
      oFullLocalPath = New StringValuePropertyInfo
      With oFullLocalPath
        ' FullLocalPath, like CanChangeFile, has no ColumnName and no length limit.
        .Name = "FullLocalPath"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "FullLocalPath"
        .Description = ""
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
      End With
      oSchema.Add(oFullLocalPath)

      ' The schema is registered only after every property has been added to it.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' This function accesses the schema property metadata from within the value and code property descriptor classes. 
    ''' </summary>
    ''' <returns>System.ComponentModel.PropertyDescriptorCollection</returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim oItemType As Type
      Dim oMethod As Reflection.MethodInfo

      ' The item type is resolved the same way InitializeClass resolves it. Because the function
      ' is Shared, it works without a collection instance.
      oItemType = [Global].App.GetAPITypeForInterface(GetType(IApplicationStandardLetter))
      ' FlattenHierarchy makes the lookup also find a public static PropertyDescriptors method
      ' inherited by the item type.
      oMethod = oItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

      If oMethod Is Nothing Then
        ' If the item type has no such method, the standard component-model descriptors of the
        ' item type are returned instead.
        Return TypeDescriptor.GetProperties(oItemType)
      Else
        ' The static method is invoked with no target and no arguments. CType throws if the
        ' method's result is not a PropertyDescriptorCollection.
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function
  End Class
#End Region

End Namespace
