' Keeps an in-memory, serializable collection of marketing list serve history records, with a
' schema that maps each item property to a column of MKT_LIST_SERVE_HISTORY. InitializeClass
' records the list and item interfaces and resolves their concrete types through [Global].App, so
' the base collection works with whichever types the application registers for those interfaces.
' InitializeSchema reads _ListInterface, so it depends on InitializeClass having run first. The
' typed Item, Add, AddNew, CreateNew and Remove members wrap the untyped base collection. Fill by
' id narrows the shared Filter and then runs the base load.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace MarketingInfo

  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of MarketingListServeHistory objects.")> _
  Public Class MarketingListServeHistories
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MarketingInfo.IMarketingListServeHistories

    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when the name is empty, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Name.Length = 0 Then Name = "MarketingListServeHistories"
      CALNENIXNamespace = NamespaceEnum.MarketingInfo
      _ListInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListServeHistories)
      ' The list and item types come from the application's interface-to-type registry rather than
      ' from GetType of this class, so a type registered for the interface takes part in loading.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MarketingInfo.IMarketingListServeHistory)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public ReadOnly Property Item(nIndex As Integer) As IMarketingListServeHistory Implements IMarketingListServeHistories.Item
      Get
        'NOTE: If you get an error here about no conversion from MarketingListServeHistory to IMarketingListServeHistory
        ' then you need to make sure your MarketingListServeHistory class implements this interface.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(MarketingListServeHistoryId As Long)
      ' The filter is cleared first so that conditions left by an earlier query do not combine
      ' with this id. The parameterless Fill then runs with this single condition.
      Filter.Reset()
      Filter.Add("MarketingListServeHistoryId", MarketingListServeHistoryId)
      Me.Fill()
    End Sub

    Public Shadows Function Add(Item As IMarketingListServeHistory) As Integer Implements IMarketingListServeHistories.Add
      MyBase.Add(Item)
      ' The returned index is Count - 1 after the add, which relies on the base Add appending at
      ' the end. Adding to a collection of four items returns 4.
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As IMarketingListServeHistory Implements IMarketingListServeHistories.AddNew
      Return MyBase.AddNew
    End Function

    Shadows Function CreateNew() As IMarketingListServeHistory Implements IMarketingListServeHistories.CreateNew
      ' The object from BaseCreateNew is marked as new here before it is returned. AddNew leaves
      ' that to the base AddNew.
      Dim obj = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return obj
    End Function

    Public Sub Remove(Item As IMarketingListServeHistory) Implements IMarketingListServeHistories.Remove
      MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()
      'This will get called to initialize this collection's schema the first time it is instantiated.
      Dim objSchema As ISchema
      objSchema = New Schema
      ' The schema is named after the list interface's full name, which is only set once
      ' InitializeClass has run.
      objSchema.Name = _ListInterface.FullName
      objSchema.ItemCaption = "Marketing List Serve History"

      objSchema.TableName = "MKT_LIST_SERVE_HISTORY"
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim objPropertyInfo As IPropertyInfo

      Dim LongProperty As LongValuePropertyInfo
      objPropertyInfo = New LongValuePropertyInfo
      LongProperty = objPropertyInfo
      LongProperty.Name = "MarketingListServeHistoryId"
      LongProperty.ColumnName = "MKT_LIST_SERVE_HISTORY_ID"
      LongProperty.Type = GetType(Int64)
      LongProperty.PropertyType = PropertyTypeEnum.DataProperty
      LongProperty.Caption = "Marketing List Serve History ID"
      LongProperty.Description = "This value property displays the marketing list serve history ID."
      LongProperty.IsValueType = True
      ' The id is numbered automatically and is the only property given a KeyPosition, so it alone
      ' forms the key. Its range runs from 0 to twelve nines.
      LongProperty.IsAutoNumbered = True
      LongProperty.IsRequired = True
      LongProperty.KeyPosition = 1
      LongProperty.MinValue = 0
      LongProperty.MaxValue = 999999999999
      LongProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      LongProperty.TypeRef = "NUMERIC_ID"
      objSchema.Add(objPropertyInfo)

      Dim StringProperty As StringValuePropertyInfo
      objPropertyInfo = New StringValuePropertyInfo
      StringProperty = objPropertyInfo
      StringProperty.Name = "OrganizationId"
      StringProperty.ColumnName = "ORG_ID"
      StringProperty.Type = GetType(System.String)
      StringProperty.PropertyType = PropertyTypeEnum.DataProperty
      StringProperty.Caption = "Organization"
      StringProperty.Description = "This value property displays the organization ID."
      StringProperty.IsValueType = True
      StringProperty.IsRequired = True
      ' Organization and org unit ids share the ORG type reference, a length limit of 8 and
      ' uppercase capitalization.
      StringProperty.MaxLength = 8
      StringProperty.Capitalization = CapitalizationRuleEnum.Uppercase
      StringProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      StringProperty.TypeRef = "ORG"
      objSchema.Add(objPropertyInfo)

      objPropertyInfo = New StringValuePropertyInfo
      StringProperty = objPropertyInfo
      StringProperty.Name = "OrganizationUnitId"
      StringProperty.ColumnName = "ORG_UNIT_ID"
      StringProperty.Type = GetType(System.String)
      StringProperty.PropertyType = PropertyTypeEnum.DataProperty
      StringProperty.Caption = "Org Unit"
      StringProperty.Description = "This value property displays the Org Unit ID."
      StringProperty.IsValueType = True
      StringProperty.IsRequired = True
      StringProperty.MaxLength = 8
      StringProperty.Capitalization = CapitalizationRuleEnum.Uppercase
      StringProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      StringProperty.TypeRef = "ORG"
      objSchema.Add(objPropertyInfo)

      Dim DateProperty As DateValuePropertyInfo
      objPropertyInfo = New DateValuePropertyInfo
      DateProperty = objPropertyInfo
      DateProperty.Name = "EmailDate"
      DateProperty.ColumnName = "EMAIL_DATE"
      DateProperty.Type = GetType(System.DateTime)
      DateProperty.PropertyType = PropertyTypeEnum.DataProperty
      DateProperty.Caption = "Email Date"
      DateProperty.Description = "This value property dispalys the date of the email's creation."
      DateProperty.IsValueType = True
      ' EmailDate is required, while AddedOn below is not.
      DateProperty.IsRequired = True
      DateProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      DateProperty.TypeRef = "datetime"
      objSchema.Add(objPropertyInfo)

      objPropertyInfo = New LongValuePropertyInfo
      LongProperty = objPropertyInfo
      LongProperty.Name = "RecipientCount"
      LongProperty.ColumnName = "RECIPIENT_COUNT"
      LongProperty.Type = GetType(Int64)
      LongProperty.PropertyType = PropertyTypeEnum.DataProperty
      LongProperty.Caption = "Recipient Count"
      LongProperty.Description = "This value property displays the number of recipients."
      LongProperty.IsValueType = True
      ' RecipientCount is optional and its range is symmetric, so negative values down to
      ' -9999999999 pass the range check.
      LongProperty.MinValue = -9999999999
      LongProperty.MaxValue = 9999999999
      LongProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      LongProperty.TypeRef = "COUNT_LARGE"
      objSchema.Add(objPropertyInfo)

      objPropertyInfo = New StringValuePropertyInfo
      StringProperty = objPropertyInfo
      StringProperty.Name = "AddedBy"
      ' AddedBy maps to the ADDOPER column and is required. The item class exposes it with a
      ' getter only, so no item setter writes it.
      StringProperty.ColumnName = "ADDOPER"
      StringProperty.Type = GetType(System.String)
      StringProperty.PropertyType = PropertyTypeEnum.DataProperty
      StringProperty.Caption = "Added by"
      StringProperty.Description = "This value property displays the name of the person who added the record."
      StringProperty.IsValueType = True
      StringProperty.IsRequired = True
      StringProperty.MaxLength = 20
      StringProperty.Capitalization = CapitalizationRuleEnum.Uppercase
      StringProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      StringProperty.TypeRef = "USER_ID"
      objSchema.Add(objPropertyInfo)

      objPropertyInfo = New DateValuePropertyInfo
      DateProperty = objPropertyInfo
      DateProperty.Name = "AddedOn"
      ' AddedOn maps to ADDDATE and, like AddedBy, is read-only on the item.
      DateProperty.ColumnName = "ADDDATE"
      DateProperty.Type = GetType(System.DateTime)
      DateProperty.PropertyType = PropertyTypeEnum.DataProperty
      DateProperty.Caption = "Added on"
      DateProperty.Description = "This value property displays the date the record was added."
      DateProperty.IsValueType = True
      DateProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      DateProperty.TypeRef = "datetime"
      objSchema.Add(objPropertyInfo)

      objPropertyInfo = New StringValuePropertyInfo
      StringProperty = objPropertyInfo
      StringProperty.Name = "ListCode"
      StringProperty.ColumnName = "LIST_CODE"
      StringProperty.Type = GetType(System.String)
      StringProperty.PropertyType = PropertyTypeEnum.DataProperty
      StringProperty.Caption = "List Code"
      StringProperty.Description = "This value property displays the list code."
      StringProperty.IsValueType = True
      StringProperty.IsRequired = True
      ' ListCode allows up to 24 characters. It is the only string property here with no
      ' Capitalization rule set.
      StringProperty.MaxLength = 24
      StringProperty.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      StringProperty.TypeRef = "varchar"
      objSchema.Add(objPropertyInfo)

      ' The schema is registered only after all eight properties have been added, so no partial
      ' column map is ever stored.
      Schemas.Add(objSchema)
    End Sub

    ''' <summary>
    ''' Returns the item type's own descriptors when it defines them, and otherwise falls back to
    ''' reflection over the registered item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim API = [Global].App.GetAPITypeForInterface(GetType(IMarketingListServeHistory))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on a
      ' base class of the registered type as well as on the type itself.
      Dim method = API.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        'Object doesn't override this, get the base class's property descriptors
        Return ComponentModel.TypeDescriptor.GetProperties(API)
      Else
        'This Is the most derived one -let's use it.
        Return method.Invoke(Nothing, Nothing)
      End If
    End Function

  End Class

End Namespace
