' Holds a typed, bindable collection of competitor-ad records stored in the
' ADV_CUSTOMER_COMPETITOR_AD table, built on the shared BusinessObjectCollection base.
' InitializeClass names the collection and resolves its list and item interfaces to concrete API
' types through the application registry. InitializeSchema uses the resolved list interface to
' build one schema of column, code and embedded-relationship properties and registers it. Fill by
' id narrows the inherited Filter to a single key before running the base Fill. The typed Add,
' AddNew, CreateNew and Remove members delegate to the base, and the shared PropertyDescriptors
' resolves the item type at run time to describe its properties.
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo

  ''' <summary>
  ''' A collection of Advertising Customer Competitor Ad objects
  ''' </summary>
  <Serializable()> _
  <ListBindable(True)> _
  <DescriptionAttribute("A collection of Advertising Customer Competitor Ad objects")> _
  <Bindable(True)> _
  Public Class AdvertisingCustomerCompetitorAds : Inherits CALNENIX.API.Core.BusinessObjectCollection
       Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds


#Region "    Constructors"

    ''' <summary>
    ''' Create a New instance Of the <see cref="AdvertisingCustomerCompetitorAds">AdvertisingCustomerCompetitorAds</see>
    ''' </summary>
    Public Sub New()
      'does Not need parent .ctor, since this is a top-level object in the hierarchy
    End Sub

    ''' <summary>
    ''' Passes the organization and organization-unit ids straight to the base constructor and does
    ''' no other setup here.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the collection hangs under a parent object; the name passed in survives
    ''' InitializeClass, which only replaces an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      'always call the parent's .ctor so we don't accidentally skip initialization.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialize an existing <see cref="AdvertisingCustomerCompetitorAds">AdvertisingCustomerCompetitorAds</see> From 
    ''' the supplied <see cref="SerializationInfo">serialization info.</see>
    ''' </summary>
    ''' <param name="info"><see cref="SerializationInfo">SerializationInfo</see> from which to 
    ''' deserialize the <see cref="AdvertisingCustomerCompetitorAds">AdvertisingCustomerCompetitorAds</see> object from</param>
    ''' <param name="context"><see cref="StreamingContext">StreamingContext</see> for the binary serialization</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Rebuilds the collection from binary serialization data; all restoring is done by the base
      ' constructor.
      MyBase.New(info, context)
    End Sub
#End Region 'Constructors


#Region "    Overrides"


    Protected Overrides Sub InitializeClass()
      ' A name already set through the named constructor is kept; only an empty name is replaced
      ' with the class default.
      If Me.Name.Length = 0 Then
        Me.Name = "AdvertisingCustomerCompetitorAds"
      End If

      ' The list and item types are looked up from their interfaces through [Global].App rather
      ' than fixed, so the concrete implementation the application registers is what gets created.
      ' _ListInterface must be set here before InitializeSchema reads its FullName.
      CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
      _ListInterface = GetType(IAdvertisingCustomerCompetitorAds)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAdvertisingCustomerCompetitorAd)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub


    ''' <summary>
    ''' Return the mdconsumer method for read only access to items in the collection
    ''' </summary>
    ''' <value>nIndex - Return item at index nIndex</value>
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.Item
      Get
        ' Out-of-range indexes return Nothing instead of raising an error: with three items,
        ' indexes 0 to 2 return items, while 3 or -1 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property


    ''' <summary>
    ''' Fill the specific Advertising Customer Competitor Ad object from the database
    ''' </summary>
    Overridable Overloads Sub Fill(ByVal AdvertisingCustomerCompetitorAdId As Long) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.Fill
      ' Clears any conditions left from earlier fills so the query is restricted only by the id
      ' added next.
      Filter.Reset()
      Filter.Add("AdvertisingCustomerCompetitorAdId", AdvertisingCustomerCompetitorAdId)
      ' The parameterless base Fill runs the load using the Filter prepared above, so the
      ' collection ends up with at most the rows matching that one id.
      Call Fill()
    End Sub

    Overloads Function Add(Item As IAdvertisingCustomerCompetitorAd) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.Add
      MyBase.Add(Item)
      ' The returned position is computed as Count - 1, which is the new item's index when the
      ' base appends to the end: a collection holding 2 items returns 2 after the add.
      Return Count - 1
    End Function

#End Region 'Overrides


    Overloads Function AddNew() As IAdvertisingCustomerCompetitorAd Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.AddNew
      ' The object produced by the base AddNew is handed back typed as the item interface.
      Return MyBase.AddNew()
    End Function

    Overloads Function CreateNew() As IAdvertisingCustomerCompetitorAd Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.CreateNew
      ' Creates an object through the base and sets IsNewObjectFlag on it before returning it as
      ' the item interface.
      Dim obj As IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return obj
    End Function
     
    Overloads Sub Remove(Item As IAdvertisingCustomerCompetitorAd) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds.Remove
      MyBase.Remove(Item)
    End Sub
     
    ''' <summary>
    ''' Initialize the cAdvertisingCustomerCompetitorAd schema
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

		' The schema is keyed by the list interface's full name, which depends on InitializeClass
		' having set _ListInterface first.
		Dim Schema As ISchema = New Core.Schema
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Advertising Customer Competitor Ad"
		Schema.TableName = "ADV_CUSTOMER_COMPETITOR_AD"
		Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


    'Initialize the property Advertising Customer Competitor AD ID
    Dim oAdvertisingCustomerCompetitorAdIDProperty As New LongValuePropertyInfo
    ' Primary key: key position 1, auto-numbered, required and read-only on update, limited to 0
    ' through 999999999999.
    With oAdvertisingCustomerCompetitorAdIDProperty
      .Name = "AdvertisingCustomerCompetitorAdId"
      .ColumnName = "ADV_CUSTOMER_COMPETITOR_AD_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DatabaseColumnProperty
      .Caption = "Competitor Ad ID"
      .Description = "This value property displays the advertising customer's competitor advertisement ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(oAdvertisingCustomerCompetitorAdIDProperty)

    'Initialize the property Master Customer ID
    Dim oMasterCustomerIDProperty As New StringValuePropertyInfo
    ' Maximum length comes from the runtime CustomerIDLength parameter rather than a fixed number;
    ' the settings mark values as upper-case and padded on the left with the character "0".
    ' Together with SubCustomerId it forms the pair used by the AdvertiserInfo relationship below.
    With oMasterCustomerIDProperty
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DatabaseColumnProperty
      .Caption = "Competitor"
      .Description = "This value property displays the competitor's customer ID."
      .IsValueType = True
      .IsRequired=True
      .IsReadOnly.OnUpdate = True
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization= CapitalizationRuleEnum.Upper
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"

    End With
    Schema.Add(oMasterCustomerIDProperty)

    'Initialize the property Sub ID
    Dim oSubCustomerIDProperty As New IntegerValuePropertyInfo
    ' Sub-customer number limited to 0 through 999 and defaulting to 0; like MasterCustomerId it
    ' is required and cannot change on update.
    With oSubCustomerIDProperty
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DatabaseColumnProperty
      .Caption = "Sub ID"
      .Description = "This value property displays the competitor's subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(oSubCustomerIDProperty)

		'JournalIssueDate
		Dim oJournalIssueDateProperty As New DateValuePropertyInfo
		' The issue date is required and fixed once the record exists.
		With oJournalIssueDateProperty
			.Name = "JournalIssueDate"
			.ColumnName = "JOURNAL_ISSUE_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Journal Issue Date"
			.Description = "This value property displays the journal issue date."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		Schema.Add(oJournalIssueDateProperty)

		'AdSizeDescription
		Dim oAdTypeSizeDescriptionProperty As New StringValuePropertyInfo
		' Free-text descriptions like this one and the premium position are optional and capped at
		' 100 characters; the page field that follows is capped at 20.
		With oAdTypeSizeDescriptionProperty
			.Name = "AdTypeSizeDescription"
			.ColumnName = "AD_TYPE_SIZE_DESCR"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Ad Type, Size Description"
			.Description = "This value property displays the advertisement type and size description."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		Schema.Add(oAdTypeSizeDescriptionProperty)

		'premium position 
		Dim oPremiumPositionDescriptionProperty As New StringValuePropertyInfo
		With oPremiumPositionDescriptionProperty
			.Name = "PremiumPositionDescription"
			.ColumnName = "PREMIUM_POSITION_DESCR"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Premium Position"
			.Description = "This value property displays the premium position description."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		Schema.Add(oPremiumPositionDescriptionProperty)

		'AdPage
		Dim oAdPageProperty As New StringValuePropertyInfo
		With oAdPageProperty
			.Name = "AdPage"
			.ColumnName = "AD_PAGE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Page"
			.Description = "This value property displays the advertisement page."
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		Schema.Add(oAdPageProperty)

		'Comments
		Dim oCommentsProperty As New StringValuePropertyInfo
		With oCommentsProperty
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Comments"
			.Description = "This value property displays any comments."
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "COMMENTS_SHORT"
		End With
		Schema.Add(oCommentsProperty)

		'AddedBy 
		Dim oAddedByProperty As New StringValuePropertyInfo
		' Audit columns: the adding user (ADDOPER) and date (ADDDATE) are required, while the
		' modifying user and date below are optional; user ids are upper-cased and at most 20
		' characters.
		With oAddedByProperty
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		Schema.Add(oAddedByProperty)

		'AddedOn 
		Dim oAddedOnProperty As New DateValuePropertyInfo
		With oAddedOnProperty
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		Schema.Add(oAddedOnProperty)

		'ChangedBy 
		Dim oChangedByProperty As New StringValuePropertyInfo
		With oChangedByProperty
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		Schema.Add(oChangedByProperty)

		'ChangedOn
		Dim oChangedOnProperty As New DateValuePropertyInfo
		With oChangedOnProperty
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		Schema.Add(oChangedOnProperty)

		'ConcurrencyId
		Dim oConcurrencyIdProperty As New LongValuePropertyInfo
		' Concurrency value defaults to 0 and may range from -999999999999 to 999999999999.
		With oConcurrencyIdProperty
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DatabaseColumnProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			.DefaultValue = 0
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		Schema.Add(oConcurrencyIdProperty)

		' A code property rather than a plain column property, typed by AdJournals; it is
		' required, read-only on update, and offered in advanced search. The column name is kept
		' exactly as spelled.
		Dim oCompetitorJournalCodeProperty As New CodePropertyInfo
		With oCompetitorJournalCodeProperty
			.Name = "CompetitorJournalCode"
			.ColumnName = "COMPETETOR_JOURNAL_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.CodeProperty
			.Type = GetType(AdJournals)
			.Caption = "Journal"
			.Description = "This code property displays a list of Competitor Journal codes."
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = AccessModifiers.Public
		End With
		Schema.Add(oCompetitorJournalCodeProperty)


		' Embedded list property linking each ad to at most one customer record (MinOccurs 0,
		' MaxOccurs 1) from the customers collection. No column name is set because it is not a
		' database column; it is joined through the two relationship pairs.
		Dim oAdvertiserInfoProperty As New ListPropertyInfo
		With oAdvertiserInfoProperty
			.Name = "AdvertiserInfo"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = PropertyTypeEnum.ListEmbeddedProperty
			.Caption = ""
			.Description = "This value property displays the customer information of Advertiser."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1

			' Both pairs map this object's customer ids to the same-named customer properties, and
			' neither propagates values between the objects.
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))

			.Relationship.RelationshipType = RelationshipTypeEnum.EmbeddedRelationship
		 
			.AccessModifier = AccessModifiers.Public

    End With
    Schema.Add(oAdvertiserInfoProperty)

    ' The finished schema only takes effect once added to the Schemas collection; every property
    ' must be added to Schema before this point.
    Schemas.Add(Schema)
  End Sub


  ''' <summary>
  ''' Works without an instance: it resolves the registered concrete item type, then searches it for
  ''' a public static PropertyDescriptors method, including inherited ones through FlattenHierarchy.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IAdvertisingCustomerCompetitorAd))
    Dim method As MethodInfo
    method = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
    ' When the item type has no such method, the descriptors are taken from
    ' TypeDescriptor.GetProperties on the resolved type instead.
    If method Is Nothing Then
      Return TypeDescriptor.GetProperties(t)
    Else
      ' Invoked with Nothing for both the target and the arguments because the method found is
      ' static and parameterless; the result is cast to PropertyDescriptorCollection.
      Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If

  End Function 'PropertyDescriptors

End Class 'AdvertisingCustomerCompetitorAds
End Namespace
