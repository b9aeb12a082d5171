' Defines two data-bound business types on the shared BusinessObject framework: a
' competitor-journal record whose properties read and write named values through the base class's
' Getter and Setter, and a contract-contact collection that describes its item type to the
' framework. The collection sets its name, namespace and list and item types in InitializeClass,
' and InitializeSchema then builds a schema from those types that maps each property to a column
' of ADV_CONTRACT_CONTACT. Loading goes through Fill, which replaces the collection's filter
' before calling the base load. Each type exposes a shared PropertyDescriptors function that tells
' data-binding consumers which properties to show.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.SalesInfo
Imports CALNENIX.API.ProductionInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ShippingInfo
Imports CALNENIX.API.ProjectInfo
Imports CALNENIX.API.BillingInfo
Imports CALNENIX.API.GeneralInfo
Imports CALNENIX.API.PubInfo
Imports CALNENIX.API.SubscriberInfo
Imports CALNENIX.API.WarehouseInfo

Namespace AdvertisingInfo
''' <summary>
''' To be used by Advertising Journals (Business Object)
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Advertising Competitor Journal")>
Public Class AdvertisingCompetitorJournal
   Inherits BusinessObject
   Implements IAdvertisingCompetitorJournal

   Public Sub New()
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Builds an object attached to a container collection but with no backing row, by passing
   ''' Nothing for the row.
   ''' </summary>
   Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
   End Sub

   ''' <summary>
   ''' Builds an object bound to an existing DataRow, so its property getters read values that are
   ''' already loaded.
   ''' </summary>
   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
   End Sub

   ''' <summary>
   ''' Serialization constructor, needed because the class is marked Serializable and the base state
   ''' is restored from the serialization info.
   ''' </summary>
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

   ''' <summary>
   ''' Tells the framework which collection type holds objects of this class.
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType As Type
      Get

         Return GetType(AdvertisingCompetitorJournals)

      End Get
   End Property


   ''' <summary>
   ''' Each property passes its own name as the key to Getter or Setter, so a renamed property must
   ''' keep its string key in step with the framework's field name or reads and writes will target a
   ''' different value.
   ''' </summary>
   Public Overridable Property Description As String Implements IAdvertisingCompetitorJournal.Description
      Get
         Return Getter(Of String)("Description")
      End Get
      Set(ByVal Value As String)
         Setter("Description", Value)
      End Set
   End Property

   Public Overridable Property ActiveFlag As Boolean Implements IAdvertisingCompetitorJournal.ActiveFlag
      Get
         Return Getter(Of Boolean)("ActiveFlag")
      End Get
      Set(ByVal Value As Boolean)
         Setter("ActiveFlag", Value)
      End Set
   End Property

   Public Overridable Property Comments As String Implements IAdvertisingCompetitorJournal.Comments
      Get
         Return Getter(Of String)("Comments")
      End Get
      Set(ByVal Value As String)
         Setter("Comments", Value)
      End Set
   End Property

   Public Overridable Property CompetitorJournalCode() As String Implements IAdvertisingCompetitorJournal.CompetitorJournalCode
      Get
         Return Getter(Of String)("CompetitorJournalCode")
      End Get
      Set(ByVal Value As String)
         Setter("CompetitorJournalCode", Value)
      End Set
   End Property


   ''' <summary>
   ''' The audit and concurrency properties from here down have no setter, so callers can only read
   ''' them; their values come from the framework's stored data.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisingCompetitorJournal.AddedBy
      Get
         Return Getter(Of String)("AddedBy")
      End Get
   End Property

   Public Overridable ReadOnly Property AddedOn As Date Implements IAdvertisingCompetitorJournal.AddedOn
      Get
         Return Getter(Of Date)("AddedOn")
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedBy As String Implements IAdvertisingCompetitorJournal.ChangedBy
      Get
         Return Getter(Of String)("ChangedBy")
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedOn As Date Implements IAdvertisingCompetitorJournal.ChangedOn
      Get
         Return Getter(Of Date)("ChangedOn")
      End Get
   End Property

   Public Overridable ReadOnly Property ConcurrencyId As Long Implements IAdvertisingCompetitorJournal.ConcurrencyId
      Get
         Return Getter(Of Long)("ConcurrencyId")
      End Get
   End Property

   ''' <summary>
   ''' Returns the related competitor-ads collection through the same keyed Getter used for the
   ''' scalar fields.
   ''' </summary>
   Public Overridable ReadOnly Property CompetitorAds() As IAdvertisingCustomerCompetitorAds Implements IAdvertisingCompetitorJournal.CompetitorAds
      Get
         Return Getter(Of IAdvertisingCustomerCompetitorAds)("CompetitorAds")
      End Get
   End Property


   ''' <summary>
   ''' Returns the bindable properties of the type registered for IAdvertisingCompetitorJournal, in
   ''' a fixed display order instead of reflection order.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attributes() As System.Attribute
      Dim properties As System.ComponentModel.PropertyDescriptorCollection
      ' Declared with upper bound 8, so it holds nine names, indices 0 through 8, one for each
      ' entry below.
      Dim propOrder(8) As String

      ' Sizes the filter array to a single element for the one attribute used.
      ReDim attributes(0)

      propOrder(0) = "Description"
      propOrder(1) = "ActiveFlag"
      propOrder(2) = "Comments"
      propOrder(3) = "CompetitorJournalCode"
      propOrder(4) = "AddedBy"
      propOrder(5) = "AddedOn"
      propOrder(6) = "ChangedBy"
      propOrder(7) = "ChangedOn"
      propOrder(8) = "ConcurrencyId"

      ' Only properties marked Bindable(True) pass this filter, so a property without that
      ' attribute does not appear in the result.
      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' Resolves the concrete type through App rather than using this class directly, so a type
      ' that App maps to the interface is the one that gets described.
      properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisingCompetitorJournal)), attributes)

      'Sort the properties
      Return properties.Sort(propOrder)

   End Function

End Class

''' <summary>
''' Collection class for the Advertising Contract Contact business object.
''' </summary>
<Serializable()>
<ComponentModel.ListBindable(True)>
<ComponentModel.Bindable(True)>
<ComponentModel.Description("A collection of Advertising Contract Contact objects")>
Public Class AdvertisingContractContacts
   Inherits BusinessObjectCollection
   Implements IAdvertisingContractContacts

   ''' <summary>
   ''' Each constructor forwards its arguments to the base collection; the choice sets up either a
   ''' default, organisation-scoped, named child, or deserialized collection.
   ''' </summary>
   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub

   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

   ''' <summary>
   ''' Sets identity and type information that the rest of the class depends on; InitializeSchema
   ''' reads _ListInterface, so that field must be set before the schema is built.
   ''' </summary>
   Protected Overrides Sub InitializeClass()
      ' Keeps a name the caller already supplied and only falls back to the class name when it is
      ' empty.
      If Me.Name.Length = 0 Then
         Me.Name = "AdvertisingContractContacts"
      End If

      Me.CALNENIXNamespace = NamespaceEnum.AdvertisingInfo

      _ListInterface = GetType(IAdvertisingContractContacts)
      ' Resolves both the list and item interfaces to their concrete types through App, so another
      ' type registered for an interface is used in place of this one.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(IAdvertisingContractContact)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

   End Sub

   ''' <summary>
   ''' Returns Nothing instead of throwing for an index out of range; for example, with three items,
   ''' indices 0 to 2 return objects while 3 or -1 return Nothing.
   ''' </summary>
   Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingContractContact Implements IAdvertisingContractContacts.Item
      Get
         If nIndex >= 0 And nIndex < Items.Count Then
            Return CType(MyBase.Item(nIndex), IAdvertisingContractContact)
         End If
         Return Nothing
      End Get
   End Property

   ''' <summary>
   ''' Loads the contacts matching one ContractContactId; Reset clears any earlier filter criteria
   ''' first, so only this single criterion applies to the load.
   ''' </summary>
   Public Overridable Overloads Sub Fill(ByVal ContractContactId As Long) Implements IAdvertisingContractContacts.Fill
      With Me.Filter
         .Reset()
         .Add("ContractContactId", ContractContactId)
      End With
      Me.Fill()
   End Sub

   ''' <summary>
   ''' Returns Count - 1 after the base Add, which is the position of the last item; adding to a
   ''' collection of two items returns 2.
   ''' </summary>
   Public Overloads Function Add(ByVal Item As IAdvertisingContractContact) As Integer Implements IAdvertisingContractContacts.Add
      MyBase.Add(Item)
      Return Count - 1
   End Function

   Public Overloads Function AddNew() As IAdvertisingContractContact Implements IAdvertisingContractContacts.AddNew
      Return MyBase.AddNew()
   End Function

   ''' <summary>
   ''' Creates an item through the base factory and marks it as new, so the framework can treat it
   ''' as an unsaved record.
   ''' </summary>
   Public Overloads Function CreateNew() As IAdvertisingContractContact Implements IAdvertisingContractContacts.CreateNew
      Dim CreateNewReturn As IBusinessObject = BaseCreateNew()
      CreateNewReturn.IsNewObjectFlag = True
      Return CreateNewReturn
   End Function

   Public Overloads Sub Remove(ByVal Item As IAdvertisingContractContact)
      MyBase.Remove(Item)
   End Sub


   ''' <summary>
   ''' Describes each property for the framework: its column, type, caption, limits, and whether it
   ''' is required. Property names must match the keys the item class uses with Getter and Setter.
   ''' </summary>
   Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema = New Schema
      Dim stringProp As StringValuePropertyInfo
      Dim dateProp As DateValuePropertyInfo

      Dim codeProp As CodePropertyInfo
      Dim longProp As LongValuePropertyInfo

      ' Uses the list interface's full name as the schema name; this needs _ListInterface from
      ' InitializeClass, and FullName would throw on Nothing.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Advertising Contract Contact"
      schema.TableName = "ADV_CONTRACT_CONTACT"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      ' The primary key: KeyPosition 1 and IsAutoNumbered mark it as the first key column with
      ' values filled in automatically, kept between 0 and the twelve-digit maximum.
      longProp = New LongValuePropertyInfo
      With longProp
         .Name = "ContractContactId"
         .ColumnName = "CONTRACT_CONTACT_ID"
         .Type = GetType(Long)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Contract Contact ID"
         .Description = "This value property displays the contract contact ID."
         .IsValueType = True
         .IsAutoNumbered = True
         .IsRequired = True
         .KeyPosition = 1
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(longProp)

      ' The owning contract's ID is required but is not part of the key, so many contact rows can
      ' share one contract.
      longProp = New LongValuePropertyInfo
      With longProp
         .Name = "ContractId"
         .ColumnName = "CONTRACT_ID"
         .Type = GetType(Long)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Contract ID"
         .Description = "This value property displays the contract ID."
         .IsValueType = True
         .IsRequired = True
         .MinValue = 0
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(longProp)

      ' The contact name is the only required free-text field; phone, fax, email and address may
      ' be left empty.
      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ContactName"
         .ColumnName = "CONTACT_NAME"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Contact"
         .Description = "This value property displays the contact's name."
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 80
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "FULL_NAME"
      End With
      schema.Add(stringProp)

      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ContactPhone"
         .ColumnName = "CONTACT_PHONE"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Phone"
         .Description = "This value property displays the contact's phone number."
         .IsValueType = True
         .MaxLength = 100
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "PHONE_NUMBER"
      End With
      schema.Add(stringProp)

      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ContactFax"
         .ColumnName = "CONTACT_FAX"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Fax"
         .Description = "This value property displays the contact's fax number."
         .IsValueType = True
         .MaxLength = 100
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "PHONE_NUMBER"
      End With
      schema.Add(stringProp)

      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ContactEmailAddress"
         .ColumnName = "CONTACT_EMAIL_ADDRESS"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Email"
         .Description = "This value property displays the contact's email address."
         .IsValueType = True
         .MaxLength = 100
         .ValidationExpression = "^.+@[\w-]+\.\w+"
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "EMAIL_ADDRESS"
      End With
      schema.Add(stringProp)

      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ContactAddress"
         .ColumnName = "CONTACT_ADDRESS"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Address"
         .Description = "This value property displays the contact's address."
         .IsValueType = True
         ' The address allows 400 characters, a larger limit than the 100 of the other contact
         ' fields.
         .MaxLength = 400
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "FORMATTED_ADDRESS"
      End With
      schema.Add(stringProp)

      ' The audit fields use their own column names and convert user IDs to uppercase; the
      ' added-by and added-on fields are required, while the modified pair is not.
      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "AddedBy"
         .ColumnName = "ADDOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added by"
         .Description = "This value property displays the name of the person who added the record."
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "USER_ID"
      End With
      schema.Add(stringProp)

      dateProp = New DateValuePropertyInfo
      With dateProp
         .Name = "AddedOn"
         .ColumnName = "ADDDATE"
         .Type = GetType(Date)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Added on"
         .Description = "This value property displays the date the record was added."
         .IsValueType = True
         .IsRequired = True
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "datetime"
      End With
      schema.Add(dateProp)

      stringProp = New StringValuePropertyInfo
      With stringProp
         .Name = "ChangedBy"
         .ColumnName = "MODOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Modified by"
         .Description = "This value property displays the name of the person who last modified the record."
         .IsValueType = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "USER_ID"
      End With
      schema.Add(stringProp)

      dateProp = New DateValuePropertyInfo
      With dateProp
         .Name = "ChangedOn"
         .ColumnName = "MODDATE"
         .Type = GetType(Date)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Modified on"
         .Description = "This value property displays the date the record was last modified."
         .IsValueType = True
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "datetime"
      End With
      schema.Add(dateProp)

      ' The concurrency value defaults to 0 and its range allows negative values of the same
      ' twelve-digit size as positive ones.
      longProp = New LongValuePropertyInfo
      With longProp
         .Name = "ConcurrencyId"
         .ColumnName = "CONCURRENCY_ID"
         .Type = GetType(Long)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Concurrency ID"
         .Description = "This value property displays the concurrency ID."
         .IsValueType = True
         .IsRequired = True
         .DefaultValue = 0
         .MinValue = -999999999999
         .MaxValue = 999999999999
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(longProp)

      ' The primary-contact flag defaults to False, so a newly created contact is not primary
      ' unless it is set.
      Dim boolProp As BooleanValuePropertyInfo
      boolProp = New BooleanValuePropertyInfo
      With boolProp
         .Name = "PrimaryContactFlag"
         .ColumnName = "PRIMARY_CONTACT_FLAG"
         .Type = GetType(Boolean)
         .PropertyType = PropertyTypeEnum.DataProperty
         .Caption = "Primary Contact"
         .Description = "This value property allows for the setting of the Primary Contact flag."
         .IsValueType = True
         .DefaultValue = False
         .AccessModifier = AccessModifiers.PublicRead
         .TypeRef = "YES_NO"
      End With
      schema.Add(boolProp)

      ' A code property rather than a plain value; its allowed values are looked up with the
      ' parameters below, which select the CONTACT_TYPE list of the ADV subsystem.
      codeProp = New CodePropertyInfo
      With codeProp
         .Name = "ContactTypeCode"
         .ColumnName = "CONTACT_TYPE_CODE"
         .IsValueType = True
         .PropertyType = PropertyTypeEnum.CodeProperty
         .Type = GetType(AppCode)
         .Caption = "Contact Type"
         .Description = "This code property displays a list of Contact Type codes."
         .IsRequired = True
         .AccessModifier = AccessModifiers.PublicRead

         .Parameters.Add(New CodeParameter("Type", "CONTACT_TYPE", False))
         .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))

      End With
      schema.Add(codeProp)


      ' Registers the finished schema with the collection; until this line runs, none of the
      ' property definitions above are visible to it.
      Me.Schemas.Add(schema)

   End Sub

   ''' <summary>
   ''' Lets the collection report its item properties by deferring to the item type's own shared
   ''' PropertyDescriptors when that type defines one.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim t As Type
      Dim m As Reflection.MethodInfo

      t = App.GetAPITypeForInterface(GetType(IAdvertisingContractContact))
      ' FlattenHierarchy along with Static and Public also finds a public shared
      ' PropertyDescriptors declared on a base class of the resolved type.
      m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' Falls back to plain TypeDescriptor reflection when no such method exists; otherwise
      ' invokes the shared method with no target and no arguments, and returns its result.
      If m Is Nothing Then
         'return the property description collection for AdvertisingContractContact
         Return TypeDescriptor.GetProperties(t)
      Else
         'return the property description collection for AdvertisingContractContact
         Return m.Invoke(Nothing, Nothing)
      End If

   End Function

End Class
End Namespace
