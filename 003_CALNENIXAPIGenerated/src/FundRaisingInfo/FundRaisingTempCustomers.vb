' Holds a typed, bindable list of fund raising temp customer items on top of
' BusinessObjectCollection and maps each item onto the FND_TEMP_CUSTOMER table. InitializeClass
' names the collection and resolves the list and item interfaces to concrete API types through
' [Global].App. InitializeSchema then builds the column map from those fields, so InitializeClass
' has to run first. The typed members Item, Add, AddNew, CreateNew and Remove cast between the
' item interface and IBusinessObject, and the base collection does the actual work. Fill by id
' swaps the filter for a single key condition before loading, and the shared PropertyDescriptors
' asks the resolved item type for its binding descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace FundRaisingInfo
  ''' <summary>Wrapper class for accessing a collection of <see cref="IFundRaisingTempCustomer"/> objects.</summary>
  <Serializable()> _
  <Bindable(True)> _
  <Description("A collection of Fund Raising Temp Customer objects")> _
  <ListBindable(True)> _
  Public Class FundRaisingTempCustomers
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers

  #Region " Constructors "

  ''' <summary>Standard constructor. Use this when you don't want to specify any arguments.</summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>Standard constructor with financial object initialization.</summary>
    ''' <param name="OrgId">The Organization Id.</param>
    ''' <param name="OrgUnitId">The Organization Unit Id.</param>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    ' Passes the organization and organization unit ids straight to the base constructor, which
    ' owns how they are stored.
    MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Hands the collection name and owning object to the base. InitializeClass keeps a non-empty
    ''' name rather than overwriting it.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the runtime calls it to
    ''' rebuild the collection from stored data, and the base reads the values.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    #End Region

  ''' <summary>
  ''' Sets the identity and type information that the rest of the class depends on. InitializeSchema
  ''' reads _ListInterface, and the typed members cast items to the item interface resolved here.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Only an empty name is replaced by the default, and a name already on the collection is kept.
    ' Name must not be Nothing here, because .Length is read directly.
    If Me.Name.Length = 0 Then
      Me.Name = "FundRaisingTempCustomers"
    End If
    ' Tags the collection with the FundRaisingInfo namespace value from the enumerations.
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

    ' Each interface is stored before its lookup, because GetAPITypeForInterface takes the stored
    ' field as input. Swapping these pairs would pass Nothing to the lookup.
    _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers)
        ' The list type is whatever concrete type the application registers for the list
        ' interface, not necessarily this class.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer)
        ' The item type comes from the same registry. It is the type that PropertyDescriptors also
        ' resolves, so both agree on which concrete item class is used.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
  End Sub

		''' <summary>Accesses a <see cref="IFundRaisingTempCustomer"/> object by its index.</summary>
    ''' <param name="nIndex">The index of the object to access.</param>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing, so callers must test the
            ' result. With three items, index 3 or -1 gives Nothing and index 2 gives the last
            ' item. And evaluates both comparisons, which is harmless here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored object does not implement
                ' the item interface.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows matching one id. Overloads keeps the base Fill signatures callable alongside
    ''' this one.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingTempCustomerId As Long)
        ' Reset clears any earlier filter conditions first, so the load is limited only by the id
        ' and not combined with leftovers from a previous query.
        Filter.Reset()
        ' The filter takes string values, so the id is converted with CStr; for example, 42
        ' becomes "42" under the property name FundRaisingTempCustomerId.
        Filter.Add("FundRaisingTempCustomerId", CStr(FundRaisingTempCustomerId))
        ' Runs the base parameterless Fill with the filter prepared above.
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base add, which is the last index. A list that grew from four
    ''' items to five returns 4.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers.Add
        ' The typed item is widened to IBusinessObject because the base collection stores and
        ' manages items through that interface.
        MyBase.Add(CType(Item, Core.IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides the base AddNew so that callers through the typed interface get the item
    ''' interface rather than the base return type. Creation is done by the base call.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers.AddNew
        Return DirectCast(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets its new-object flag before handing it back
    ''' typed. Unlike AddNew, this method does not call any add method itself.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers.CreateNew
        Dim Item As Core.IBusinessObject = Me.BaseCreateNew
        Item.IsNewObjectFlag = True
        ' The cast uses DirectCast, so an object from BaseCreateNew that does not implement the
        ' item interface throws here rather than returning Nothing.
        Return DirectCast(Item, CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer)
    End Function

    ''' <summary>
    ''' Converts the typed item back to IBusinessObject so the base can find and remove it.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomers.Remove
        MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

	''' <summary>
	''' Builds one Schema describing the table and the mapping of every property to its column, then
	''' registers it. Properties are added in declaration order, and the schema is added to Schemas
	''' only after all of them are attached.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim oSchema As ISchema = New Schema()

		' The schema name is the full name of the list interface set in InitializeClass. If that
		' method has not run, _ListInterface is Nothing and this line throws.
		oSchema.Name = Me._ListInterface.FullName
    oSchema.ItemCaption = "Fund Raising Temp Customer"
    oSchema.TableName = "FND_TEMP_CUSTOMER"
    oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    
      ' The id is the only property with a KeyPosition, so position 1 makes it the whole key. It
      ' is required and auto-numbered, with the number generated up front, and its range runs from
      ' 0 to twelve nines, which fits in a Long.
      Dim oPropertyInfo1 As New LongValuePropertyInfo With _
      {
        .Name = "FundRaisingTempCustomerId",
        .ColumnName = "FND_TEMP_CUSTOMER_ID",
        .Type = GetType(Long),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Fund Raising Temp Customer Id",
        .Description = "Fund Raising Temp Customer Id",
        .IsValueType = True,
        .IsAutoNumbered = True,
        .IsNumberGeneratedUpfront = True,
        .IsRequired = True,
        .KeyPosition = 1,
        .MinValue = 0,
        .MaxValue = 999999999999,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "NUMERIC_ID"
      }
      oSchema.Add(oPropertyInfo1)
    
      ' Each string property below follows the same pattern: a name, its column, a caption and a
      ' MaxLength. Some also have a capitalization rule, validation or a TypeRef that differs from
      ' plain varchar.
      Dim oPropertyInfo2 As New StringValuePropertyInfo With _
      {
        .Name = "FirstName",
        .ColumnName = "FIRST_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "First Name",
        .Description = "First Name",
        .IsValueType = True,
        .MaxLength = 40,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo2)
    
      Dim oPropertyInfo3 As New StringValuePropertyInfo With _
      {
        .Name = "MiddleName",
        .ColumnName = "MIDDLE_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Middle Name",
        .Description = "Middle Name",
        .IsValueType = True,
        .MaxLength = 60,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo3)
    
      ' Proper capitalization applies to the last name; the other name parts above and below have
      ' no capitalization rule.
      Dim oPropertyInfo4 As New StringValuePropertyInfo With _
      {
        .Name = "LastName",
        .ColumnName = "LAST_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Last Name",
        .Description = "Last Name",
        .IsValueType = True,
        .MaxLength = 60,
        .Capitalization = CapitalizationRuleEnum.Proper,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "LAST_NAME"
      }
      oSchema.Add(oPropertyInfo4)
    
      Dim oPropertyInfo5 As New StringValuePropertyInfo With _
      {
        .Name = "NamePrefix",
        .ColumnName = "NAME_PREFIX",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Name Prefix",
        .Description = "Name Prefix",
        .IsValueType = True,
        .MaxLength = 20,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo5)
    
      Dim oPropertyInfo6 As New StringValuePropertyInfo With _
      {
        .Name = "NameSuffix",
        .ColumnName = "NAME_SUFFIX",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Name Suffix",
        .Description = "Name Suffix",
        .IsValueType = True,
        .MaxLength = 20,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo6)
    
      Dim oPropertyInfo7 As New StringValuePropertyInfo With _
      {
        .Name = "NameCredentials",
        .ColumnName = "NAME_CREDENTIALS",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Name Credentials",
        .Description = "Name Credentials",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo7)
    
      Dim oPropertyInfo8 As New StringValuePropertyInfo With _
      {
        .Name = "LabelName",
        .ColumnName = "LABEL_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Label Name",
        .Description = "Label Name",
        .IsValueType = True,
        .MaxLength = 40,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo8)
    
      Dim oPropertyInfo9 As New StringValuePropertyInfo With _
      {
        .Name = "SearchName",
        .ColumnName = "SEARCH_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Search Name",
        .Description = "Search Name",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo9)
    
      Dim oPropertyInfo10 As New StringValuePropertyInfo With _
      {
        .Name = "Nickname",
        .ColumnName = "NICKNAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Nickname",
        .Description = "Nickname",
        .IsValueType = True,
        .MaxLength = 40,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo10)
    
      Dim oPropertyInfo11 As New StringValuePropertyInfo With _
      {
        .Name = "BadgeName",
        .ColumnName = "BADGE_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Badge Name",
        .Description = "Badge Name",
        .IsValueType = True,
        .MaxLength = 40,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo11)
    
      Dim oPropertyInfo12 As New StringValuePropertyInfo With _
      {
        .Name = "PrimaryEmail",
        .ColumnName = "PRIMARY_EMAIL",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Primary Email",
        .Description = "Primary Email",
        .IsValueType = True,
        .MaxLength = 100,
        .ValidationExpression = "^.+@[\w-]+\.\w+",
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "EMAIL_ADDRESS"
      }
      oSchema.Add(oPropertyInfo12)
    
      ' The two phone columns are free text of up to 100 characters with no validation expression.
      Dim oPropertyInfo13 As New StringValuePropertyInfo With _
      {
        .Name = "PrimaryHomePhone",
        .ColumnName = "PRIMARY_HOME_PHONE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Primary Home Phone",
        .Description = "Primary Home Phone",
        .IsValueType = True,
        .MaxLength = 100,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo13)
    
      Dim oPropertyInfo14 As New StringValuePropertyInfo With _
      {
        .Name = "PrimaryWorkPhone",
        .ColumnName = "PRIMARY_WORK_PHONE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Primary Work Phone",
        .Description = "Primary Work Phone",
        .IsValueType = True,
        .MaxLength = 100,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo14)
    
      Dim oPropertyInfo15 As New StringValuePropertyInfo With _
      {
        .Name = "CompanyName",
        .ColumnName = "COMPANY_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Company Name",
        .Description = "Company Name",
        .IsValueType = True,
        .MaxLength = 40,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "varchar"
      }
      oSchema.Add(oPropertyInfo15)
    
      Dim oPropertyInfo16 As New StringValuePropertyInfo With _
      {
        .Name = "Address1",
        .ColumnName = "ADDRESS_1",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Address 1",
        .Description = "Address 1",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "ADDRESS_LINE"
      }
      oSchema.Add(oPropertyInfo16)
    
      Dim oPropertyInfo17 As New StringValuePropertyInfo With _
      {
        .Name = "Address2",
        .ColumnName = "ADDRESS_2",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Address 2",
        .Description = "Address 2",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "ADDRESS_LINE"
      }
      oSchema.Add(oPropertyInfo17)
    
      Dim oPropertyInfo18 As New StringValuePropertyInfo With _
      {
        .Name = "Address3",
        .ColumnName = "ADDRESS_3",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Address 3",
        .Description = "Address 3",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "ADDRESS_LINE"
      }
      oSchema.Add(oPropertyInfo18)
    
      Dim oPropertyInfo19 As New StringValuePropertyInfo With _
      {
        .Name = "Address4",
        .ColumnName = "ADDRESS_4",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Address 4",
        .Description = "Address 4",
        .IsValueType = True,
        .MaxLength = 80,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "ADDRESS_LINE"
      }
      oSchema.Add(oPropertyInfo19)
    
      Dim oPropertyInfo20 As New StringValuePropertyInfo With _
      {
        .Name = "City",
        .ColumnName = "CITY",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "City",
        .Description = "City",
        .IsValueType = True,
        .MaxLength = 40,
        .Capitalization = CapitalizationRuleEnum.Proper,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "ADDRESS_CITY"
      }
      oSchema.Add(oPropertyInfo20)
    
      ' AllCaps applies to State, CountryCode and the two user-id columns. City uses Proper.
      Dim oPropertyInfo21 As New StringValuePropertyInfo With _
      {
        .Name = "State",
        .ColumnName = "STATE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "State",
        .Description = "State",
        .IsValueType = True,
        .MaxLength = 40,
        .Capitalization = CapitalizationRuleEnum.AllCaps,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "STATE_CODE"
      }
      oSchema.Add(oPropertyInfo21)
    
      Dim oPropertyInfo22 As New StringValuePropertyInfo With _
      {
        .Name = "PostalCode",
        .ColumnName = "POSTAL_CODE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Postal",
        .Description = "Postal",
        .IsValueType = True,
        .MaxLength = 15,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "POSTAL_CODE"
      }
      oSchema.Add(oPropertyInfo22)
    
      ' CountryCode allows at most five characters.
      Dim oPropertyInfo23 As New StringValuePropertyInfo With _
      {
        .Name = "CountryCode",
        .ColumnName = "COUNTRY_CODE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Country",
        .Description = "Country",
        .IsValueType = True,
        .MaxLength = 5,
        .Capitalization = CapitalizationRuleEnum.AllCaps,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "COUNTRY_CODE"
      }
      oSchema.Add(oPropertyInfo23)
    
      ' AddedBy is one of only four required properties, together with the id, AddedOn and
      ' ConcurrencyId; ChangedBy and ChangedOn are optional.
      Dim oPropertyInfo24 As New StringValuePropertyInfo With _
      {
        .Name = "AddedBy",
        .ColumnName = "ADDOPER",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added By",
        .Description = "Added By",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.AllCaps,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "USER_ID"
      }
      oSchema.Add(oPropertyInfo24)
    
      ' Date.Today.Date is evaluated once, when this method runs, so the default is that day's
      ' date with a zero time part, not the date of a later save.
      Dim oPropertyInfo25 As New DateValuePropertyInfo With _
      {
        .Name = "AddedOn",
        .ColumnName = "ADDDATE",
        .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added On",
        .Description = "Added On",
        .IsValueType = True,
        .IsRequired = True,
        .DefaultValue = Date.Today.Date,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "datetime"
      }
      oSchema.Add(oPropertyInfo25)
    
      Dim oPropertyInfo26 As New StringValuePropertyInfo With _
      {
        .Name = "ChangedBy",
        .ColumnName = "MODOPER",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Changed By",
        .Description = "Changed By",
        .IsValueType = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.AllCaps,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "USER_ID"
      }
      oSchema.Add(oPropertyInfo26)
    
      Dim oPropertyInfo27 As New DateValuePropertyInfo With _
      {
        .Name = "ChangedOn",
        .ColumnName = "MODDATE",
        .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Changed On",
        .Description = "Changed On",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "datetime"
      }
      oSchema.Add(oPropertyInfo27)
    
      ' ConcurrencyId is required, defaults to 0 and, unlike the id, allows negative values down
      ' to minus twelve nines.
      Dim oPropertyInfo28 As New LongValuePropertyInfo With _
      {
        .Name = "ConcurrencyId",
        .ColumnName = "CONCURRENCY_ID",
        .Type = GetType(Long),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Concurrency Id",
        .Description = "Concurrency Id",
        .IsValueType = True,
        .IsRequired = True,
        .DefaultValue = 0,
        .MinValue = -999999999999,
        .MaxValue = 999999999999,
        .AccessModifier = AccessModifiers.ReadWrite,
        .TypeRef = "CONCURRENCY_ID"
      }
      oSchema.Add(oPropertyInfo28)
    
      ' Code properties are one-to-one references whose Type names the list they draw values from;
      ' here that is CustomerRelationshipTypeList, and it has no MaxLength or TypeRef.
      Dim oPropertyInfo29 As New CodePropertyInfo With _
      {
        .Name = "RelationshipTypeCode",
        .ColumnName = "Relationship_Type_Code",
        .IsValueType = True,
        .PropertyType = PropertyTypeEnum.OneToOneReference,
        .Type = GetType(CustomerRelationshipTypeList),
        .Caption = "Relationship Type",
        .Description = "Relationship Type",
        .AccessModifier = AccessModifiers.ReadWrite
      }
      oSchema.Add(oPropertyInfo29)
    
      ' AddressTypeCode draws from AppCode rather than a dedicated list, so the parameters below
      ' are needed to narrow which codes apply.
      Dim oPropertyInfo30 As New CodePropertyInfo With _
      {
        .Name = "AddressTypeCode",
        .ColumnName = "ADDRESS_TYPE_CODE",
        .IsValueType = True,
        .PropertyType = PropertyTypeEnum.OneToOneReference,
        .Type = GetType(AppCode),
        .Caption = "Address Type",
        .Description = "Address Type",
        .AccessModifier = AccessModifiers.ReadWrite
      }
      ' Each CodeParameter gives a name and value. The two together restrict AppCode lookups to
      ' Type ADDRESS_TYPE within Subsystem CUS.
      oPropertyInfo30.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
      oPropertyInfo30.Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      oSchema.Add(oPropertyInfo30)
    
    ' Registering the finished schema last means consumers never see a partly built property list
    ' from this method.
    Schemas.Add(oSchema)
	End Sub

    ''' <summary>
    ''' Shared, so binding code can get item descriptors without an instance. It resolves the same
    ''' concrete item type as InitializeClass and prefers that type's own static PropertyDescriptors
    ''' method.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingTempCustomer))
        ' FlattenHierarchy with Static and Public also finds a public shared PropertyDescriptors
        ' declared on a base class of the item type. GetMethod by name throws
        ' AmbiguousMatchException if more than one such overload exists.
        Dim method As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", _
                  System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy _
                Or System.Reflection.BindingFlags.Public)
        If method Is Nothing Then
            ' With no such method, the descriptors come from standard TypeDescriptor reflection
            ' over the item type's properties.
            Return TypeDescriptor.GetProperties(apiType)
        Else
            ' Invoke with Nothing as the target suits a shared method, and Nothing as the
            ' arguments assumes it takes no parameters. The result is cast directly, so any other
            ' return type throws.
            Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
