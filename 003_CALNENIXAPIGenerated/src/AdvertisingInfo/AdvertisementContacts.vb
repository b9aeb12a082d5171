' Holds a list of advertisement contact business objects and describes how they map to the
' ADV_ADVERTISEMENT_CONTACT table. InitializeClass names the list and resolves the concrete list
' and item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' uses _ListInterface, set by InitializeClass, to name a schema that maps each property to a
' column with its type and validation rules. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection and cast to or from IAdvertisementContact. PropertyDescriptors
' passes binding metadata requests on to the item type.
#Region "Option Statements"

Option Explicit On
Option Strict On

#End Region

#Region "Imports statements"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Enumerations

#End Region

#Region "AdvertisementContacts class"

Namespace AdvertisingInfo

''' <summary>
''' A collection of Advertisement Contact objects
''' </summary>
''' <remarks>
''' </remarks>
<System.ComponentModel.Description("A collection of Advertisement Contact objects")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
<Serializable()> _
Public Class AdvertisementContacts
  Inherits BusinessObjectCollection
  Implements IAdvertisementContacts

#Region "Constructors"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; it hands the serialized state straight to the base collection.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Initialization"

  ''' <summary>
  ''' Initialize the shared properties for the class
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub InitializeClass()
    ' The default name is filled in only when the current name is empty, so a name that is already
    ' set is kept.
    If Name.Length = 0 Then Name = "AdvertisementContacts"

    CALNENIXNamespace = NamespaceEnum.AdvertisingInfo

    '' Interface type
    _ListInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisementContacts)
    ' The concrete list and item types are looked up at runtime from the interfaces rather than
    ' named directly, so whatever class the application maps to each interface is the one used.
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

    '' Set interface types
    _ItemInterface = GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisementContact)
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region "Public methods"

#Region "IAdvertisementContacts"

#Region "Properties"

  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisementContact Implements IAdvertisementContacts.Item
    Get
      ' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three items,
      ' both -1 and 3 give Nothing.
      If nIndex >= 0 And nIndex < Items.Count Then
        Return CType(MyBase.Item(nIndex), IAdvertisementContact)
      End If
      Return Nothing
    End Get
  End Property
#End Region

#Region "Methods"

  Public Overloads Overridable Sub Fill(ByVal AdvertisingAdvertisementContactId As Long)
    ' Clearing the filter first makes the given ID the only criterion for this load, so criteria
    ' from an earlier fill do not narrow it further.
    Filter.Reset()
    ' The ID is passed as text, so 42 becomes "42".
    Filter.Add("AdvertisingAdvertisementContactId", CStr(AdvertisingAdvertisementContactId))
    Fill()
  End Sub

  Public Function Add(ByVal Item As IAdvertisementContact) As Integer Implements IAdvertisementContacts.Add
    MyBase.Add(CType(Item, IBusinessObject))

    ' Count - 1 after the add is the new item's index when the base appends to the end; with two
    ' items already present this returns 2.
    Return Me.Count - 1
  End Function

  Public Function AddNew() As IAdvertisementContact Implements IAdvertisementContacts.AddNew
    Return CType(MyBase.AddNew(), IAdvertisementContact)
  End Function

  Public Function CreateNew() As IAdvertisementContact Implements IAdvertisementContacts.CreateNew
    ' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag on it
    ' before returning it typed as IAdvertisementContact.
    Dim NewObject As IBusinessObject = BaseCreateNew()
    NewObject.IsNewObjectFlag = True
    Return CType(NewObject, IAdvertisementContact)
  End Function

  Public Sub Remove(ByVal Item As IAdvertisementContact) Implements IAdvertisementContacts.Remove
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub

#End Region

#End Region

#End Region

#Region "Protected methods"

  Protected Overrides Sub InitializeSchema()
    Dim Schema As ISchema
    Schema = New Schema()
    ' The schema is named after the list interface's full name, which relies on InitializeClass
    ' having set _ListInterface already.
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Advertisement Contact"
    Schema.TableName = "ADV_ADVERTISEMENT_CONTACT"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    With CType(Schema, IPropertyInfoList)
      Dim propAdvertisingAdvertisementContactId As New LongValuePropertyInfo()
      With propAdvertisingAdvertisementContactId
        .Name = "AdvertisingAdvertisementContactId"
        .ColumnName = "ADV_ADVERTISEMENT_CONTACT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Advertising Contact ID"
        .Description = "This value property displays the advertising contact ID."
        .IsValueType = True
        ' The key is auto-numbered with the number generated up front, and it cannot be changed on
        ' update. Its range of 0 to 999999999999 allows up to twelve digits.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.None
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(propAdvertisingAdvertisementContactId)
      Dim propAdvertisementId As New LongValuePropertyInfo()
      With propAdvertisementId
        .Name = "AdvertisementId"
        .ColumnName = "ADVERTISEMENT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Advertisement ID"
        .Description = "This value property displays the advertisement ID."
        .IsValueType = True
        .IsRequired = True
        ' The owning advertisement's ID is required and is marked read-only on update.
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.None
        .TypeRef = "NUMERIC_ID"
      End With
      .Add(propAdvertisementId)
      Dim propContactName As New StringValuePropertyInfo()
      With propContactName
        .Name = "ContactName"
        .ColumnName = "CONTACT_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Contact"
        .Description = "This value property displays the contact's name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.None
        .TypeRef = "FULL_NAME"
      End With
      .Add(propContactName)
      Dim propContactPhone As New StringValuePropertyInfo()
      With propContactPhone
        .Name = "ContactPhone"
        .ColumnName = "CONTACT_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Phone"
        .Description = "This value property displays the contact's phone number."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.None
        .TypeRef = "PHONE_NUMBER"
      End With
      .Add(propContactPhone)
      Dim propContactFax As New StringValuePropertyInfo()
      With propContactFax
        .Name = "ContactFax"
        .ColumnName = "CONTACT_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Fax"
        .Description = "This value property displays the contact's fax number."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.None
        .TypeRef = "PHONE_NUMBER"
      End With
      .Add(propContactFax)
      Dim propContactEmailAddress As New StringValuePropertyInfo()
      With propContactEmailAddress
        .Name = "ContactEmailAddress"
        .ColumnName = "CONTACT_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Email"
        .Description = "This value property displays the contact's email address."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.None
        .TypeRef = "EMAIL_ADDRESS"
      End With
      .Add(propContactEmailAddress)
      Dim propContactComments As New StringValuePropertyInfo()
      With propContactComments
        .Name = "ContactComments"
        .ColumnName = "CONTACT_COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments about the contact."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.None
        .TypeRef = "COMMENTS_SHORT"
      End With
      .Add(propContactComments)
      Dim propAddedBy As New StringValuePropertyInfo()
      With propAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the contacts."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' AddedBy and ChangedBy both use the uppercase capitalization rule and the USER_ID type,
        ' with a limit of 20 characters.
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "USER_ID"
      End With
      .Add(propAddedBy)
      Dim propAddedOn As New DateValuePropertyInfo()
      With propAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        ' AddedOn is required, while ChangedOn and ChangedBy are not marked required.
        .IsRequired = True
        .AccessModifier = AccessModifiers.None
        .TypeRef = "datetime"
      End With
      .Add(propAddedOn)
      Dim propChangedBy As New StringValuePropertyInfo()
      With propChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "USER_ID"
      End With
      .Add(propChangedBy)
      Dim propChangedOn As New DateValuePropertyInfo()
      With propChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.None
        .TypeRef = "datetime"
      End With
      .Add(propChangedOn)
      Dim propConcurrencyId As New LongValuePropertyInfo()
      With propConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' The concurrency ID defaults to 0, and its range reaches down to -999999999999 as well as
        ' up to 999999999999.
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.None
        .TypeRef = "CONCURRENCY_ID"
      End With
      .Add(propConcurrencyId)
      Dim propContactTypeCode As New CodePropertyInfo
      With propContactTypeCode
        .Name = "ContactTypeCode"
        .ColumnName = "CONTACT_TYPE_CODE"
        .IsValueType = True
        ' This is the only property added as a code property. Its type is AppCode rather than a
        ' plain value type.
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Contact Type"
        .Description = "This code property displays a list of Contact Type codes."
        .IsRequired = True
        .AccessModifier = AccessModifiers.None
        ' The list of allowed contact type codes is selected by the Type parameter CONTACT_TYPE
        ' together with the Subsystem parameter ADV.
        .Parameters.Add(New CodeParameter("Type", "CONTACT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
      End With
      .Add(propContactTypeCode)
    End With

    ' The schema takes effect only once it is added to Schemas. The properties above are added to
    ' it in the order written, with ContactTypeCode last.
    Schemas.Add(Schema)
  End Sub

  ''' <summary>
  ''' This finds the item type at runtime and looks for a public shared PropertyDescriptors method
  ''' on it, including inherited ones through FlattenHierarchy.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim ItemType As Type
    Dim TypeMethodInfo As Reflection.MethodInfo

    ItemType = Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisementContact))
    TypeMethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

    ' If no such method exists, TypeDescriptor.GetProperties returns the item type's properties
    ' with no Bindable filter and no fixed order.
    If TypeMethodInfo Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
    Else
      ' The method is shared, so it is invoked with no target instance and no arguments.
      ' AdvertisementContact.PropertyDescriptors, for example, returns only its Bindable
      ' properties, sorted into its fixed order.
      Return CType(TypeMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

#End Region

End Class

#End Region

End Namespace
