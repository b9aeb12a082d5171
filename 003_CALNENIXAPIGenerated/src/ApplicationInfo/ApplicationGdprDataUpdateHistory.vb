' Defines a typed collection and item class for the APP_GDPR_DATA_UPDATE_HISTORY table on top of
' the BusinessObjectCollection/BusinessObject base classes. The collection's InitializeClass
' resolves the concrete list and item types from their interfaces through App, and
' InitializeSchema maps each property name to a column, key, length and default. Item properties
' read and write values only through the base Getter and Setter, keyed by the same property names
' the schema declares, so a name must be spelled alike in the schema, the property and the
' descriptor sort list. Both classes expose a shared PropertyDescriptors, and the collection's
' version hands off to the item type's version by reflection.
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

  ''Summary: A collection of Application Gdpr Data Update History objects 
  <Serializable(),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.Description("A collection of Application Gdpr Data Update History objects"),
    System.ComponentModel.ListBindable(True)>
  Public Class ApplicationGdprDataUpdateHistories
    Inherits BusinessObjectCollection
    Implements IApplicationGdprDataUpdateHistories

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Hands the organisation and organisation unit identifiers to the base collection unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name given here survives InitializeClass, which only supplies the default name when Name
    ''' is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the constructor signature the runtime serialization formatter calls for
    ''' ISerializable types, so removing it would break deserialization of this collection.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The list and item types are looked up from their interfaces via App.GetAPITypeForInterface
    ''' rather than fixed to the classes below, so _ListType and _ItemType are whatever App maps
    ''' each interface to.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "ApplicationGdprDataUpdateHistories"
      CALNENIXNamespace = NamespaceEnum.ApplicationInfo
      _ListInterface = GetType(IApplicationGdprDataUpdateHistories)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IApplicationGdprDataUpdateHistory)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing; with three items, indexes -1 and
    ''' 3 both yield Nothing while 0 to 2 return items.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IApplicationGdprDataUpdateHistory Implements IApplicationGdprDataUpdateHistories.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), IApplicationGdprDataUpdateHistory)
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Filter.Reset runs first so criteria left from an earlier fill cannot narrow this one; the
    ''' filter then holds only the key column, which is the schema's sole KeyPosition entry.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ApplicationGdprDataUpdateHistoryId As String)
      Filter.Reset()
      Filter.Add("ApplicationGdprDataUpdateHistoryId", ApplicationGdprDataUpdateHistoryId)
      Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1, the last position, so it names the new item only while the
    ''' base Add appends; adding to a two-item list returns 2.
    ''' </summary>
    Public Function Add(Item As IApplicationGdprDataUpdateHistory) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to hand back the typed interface instead of the base object
    ''' type.
    ''' </summary>
    Public Shadows Function AddNew() As IApplicationGdprDataUpdateHistory
      Return CType(MyBase.AddNew(), IApplicationGdprDataUpdateHistory)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this sets IsNewObjectFlag on the object before returning it; whether the
    ''' object also joins this list is decided by BaseCreateNew.
    ''' </summary>
    Public Shadows Function CreateNew() As IApplicationGdprDataUpdateHistory
      Dim oNew As IBusinessObject = MyBase.BaseCreateNew()
      oNew.IsNewObjectFlag = True
      Return CType(oNew, IApplicationGdprDataUpdateHistory)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so the base removal logic handles the item.
    ''' </summary>
    Public Shadows Sub Remove(Item As IApplicationGdprDataUpdateHistory)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the schema that maps this collection's item properties to table columns; the schema
    ''' is named by the list interface's full name and is registered only by the Schemas.Add call at
    ''' the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oSchema As ISchema = New Core.Schema()

      With oSchema
        .Name = _ListInterface.FullName
        .ItemCaption = "Application Gdpr Data Update History"
        .TableName = "APP_GDPR_DATA_UPDATE_HISTORY"
        .DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' The key is held as a string of at most 9 characters even though its TypeRef is
        ' NUMERIC_ID, and it is the only property with a KeyPosition.
        Dim oApplicationGdprDataUpdateHistoryIdProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oApplicationGdprDataUpdateHistoryIdProp
          .Name = "ApplicationGdprDataUpdateHistoryId"
          .ColumnName = "APP_GDPR_DATA_UPDATE_HISTORY_ID"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Application Gdpr Data Update History Id"
          .Description = "Application Gdpr Data Update History Id"
          .IsValueType = True
          .IsRequired = True
          .KeyPosition = 1
          .MaxLength = 9
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(oApplicationGdprDataUpdateHistoryIdProp)

        Dim oMasterCustomerIdProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oMasterCustomerIdProp
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Master Customer Id"
          .Description = "Master Customer Id"
          .IsValueType = True
          .IsRequired = True
          ' The maximum length comes from runtime parameters when the schema is built, so it
          ' follows configuration rather than a constant; the padding settings ask for left
          ' padding with "0" and the capitalization rule asks for lowercase.
          .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = Enumerations.CapitalizationRuleEnum.Lowercase
          .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(oMasterCustomerIdProp)

        Dim oSubCustomerIdProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oSubCustomerIdProp
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Sub Customer Id"
          .Description = "Sub Customer Id"
          .IsValueType = True
          .IsRequired = True
          ' Unlike MasterCustomerId, this customer identifier has a fixed length of 5 and no
          ' padding or capitalization rule.
          .MaxLength = 5
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(oSubCustomerIdProp)

        ' DateRequested and DateFulfilled are not marked required and carry no default.
        Dim oDateRequestedProp As DateValuePropertyInfo = New DateValuePropertyInfo
        With oDateRequestedProp
          .Name = "DateRequested"
          .ColumnName = "DATE_REQUESTED"
          .Type = GetType(System.DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Date Requested"
          .Description = "Date Requested"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(oDateRequestedProp)

        Dim oDateFulfilledProp As DateValuePropertyInfo = New DateValuePropertyInfo
        With oDateFulfilledProp
          .Name = "DateFulfilled"
          .ColumnName = "DATE_FULFILLED"
          .Type = GetType(System.DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Date Fulfilled"
          .Description = "Date Fulfilled"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(oDateFulfilledProp)

        Dim oPreviousDataProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oPreviousDataProp
          .Name = "PreviousData"
          .ColumnName = "PREVIOUS_DATA"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Previous Data"
          .Description = "Previous Data"
          .IsValueType = True
          ' PreviousData and UpdatedData are both capped at 8000 characters.
          .MaxLength = 8000
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        .Add(oPreviousDataProp)

        Dim oUpdatedDataProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oUpdatedDataProp
          .Name = "UpdatedData"
          .ColumnName = "UPDATED_DATA"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Updated Data"
          .Description = "Updated Data"
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "varchar"
        End With
        .Add(oUpdatedDataProp)

        Dim oAddedByProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oAddedByProp
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added By"
          .Description = "Added By"
          .IsValueType = True
          .IsRequired = True
          ' The default is the literal string "user_name", and the value is stored lowercased.
          .DefaultValue = "user_name"
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Lowercase
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With
        .Add(oAddedByProp)

        Dim oAddedOnProp As DateValuePropertyInfo = New DateValuePropertyInfo
        With oAddedOnProp
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(System.DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Added On"
          .Description = "Added On"
          .IsValueType = True
          ' Today's date is read when InitializeSchema runs, not when a row is added, so the
          ' default is the date the schema was built.
          .DefaultValue = System.DateTime.Today.Date
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(oAddedOnProp)

        Dim oChangedByProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oChangedByProp
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed By"
          .Description = "Changed By"
          .IsValueType = True
          ' ChangedBy is required like AddedBy but has no default value.
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.Lowercase
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "USER_ID"
        End With
        .Add(oChangedByProp)

        Dim oChangedOnProp As DateValuePropertyInfo = New DateValuePropertyInfo
        With oChangedOnProp
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(System.DateTime)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Changed On"
          .Description = "Changed On"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "datetime"
        End With
        .Add(oChangedOnProp)

        Dim oConcurrencyIdProp As StringValuePropertyInfo = New StringValuePropertyInfo
        With oConcurrencyIdProp
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(System.String)
          .PropertyType = PropertyTypeEnum.DataProperty
          .Caption = "Concurrency Id"
          .Description = "Concurrency Id"
          .IsValueType = True
          .IsRequired = True
          ' The concurrency value defaults to the string "0" and is exposed read-only on the item.
          .DefaultValue = "0"
          .MaxLength = 9
          .AccessModifier = Enumerations.AccessModifiers.Public
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(oConcurrencyIdProp)

      End With
      ' Until this call the schema built above is not attached to the collection.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Finds the item type's public shared PropertyDescriptors method by reflection, with
    ''' FlattenHierarchy so an inherited shared method also counts.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim oMethod As System.Reflection.MethodInfo
      Dim APIType As System.Type = App.GetAPITypeForInterface(GetType(IApplicationGdprDataUpdateHistory))

      oMethod = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' If the resolved item type has no such method, plain TypeDescriptor properties are
      ' returned, without the Bindable filter or ordering the item version applies.
      If oMethod Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)

      ' Nothing is passed as the target because the method found is shared.
      Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

  End Class


  ''' <summary>
  ''' Single history row; its values live in the base object's storage and are reached by property
  ''' name.
  ''' </summary>
  <Serializable(), _
   System.ComponentModel.Description("Application Gdpr Data Update History")> _
  Public Class ApplicationGdprDataUpdateHistory
    Inherits BusinessObject
    Implements IApplicationGdprDataUpdateHistory

    Public Sub New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Builds the item from an existing DataRow belonging to the given container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor, matching the one on the collection.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Names the collection class that owns items of this type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(ApplicationGdprDataUpdateHistories)
      End Get
    End Property

    ''' <summary>
    ''' Each property passes its own name to Getter and Setter, and that name must equal the Name
    ''' set in InitializeSchema, or the value is not matched to its column.
    ''' </summary>
    Public Overridable Property ApplicationGdprDataUpdateHistoryId() As String Implements IApplicationGdprDataUpdateHistory.ApplicationGdprDataUpdateHistoryId
      Get
        Return CType(Getter("ApplicationGdprDataUpdateHistoryId"), String)
      End Get
      Set(Value As String)
        Setter("ApplicationGdprDataUpdateHistoryId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements IApplicationGdprDataUpdateHistory.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId() As String Implements IApplicationGdprDataUpdateHistory.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), String)
      End Get
      Set(Value As String)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' CType of a Nothing value gives the default Date rather than throwing, so an unset
    ''' DateRequested reads as that default.
    ''' </summary>
    Public Overridable Property DateRequested() As Date Implements IApplicationGdprDataUpdateHistory.DateRequested
      Get
        Return CType(Getter("DateRequested"), Date)
      End Get
      Set(Value As Date)
        Setter("DateRequested", Value)
      End Set
    End Property

    Public Overridable Property DateFulfilled() As Date Implements IApplicationGdprDataUpdateHistory.DateFulfilled
      Get
        Return CType(Getter("DateFulfilled"), Date)
      End Get
      Set(Value As Date)
        Setter("DateFulfilled", Value)
      End Set
    End Property

    Public Overridable Property PreviousData() As String Implements IApplicationGdprDataUpdateHistory.PreviousData
      Get
        Return CType(Getter("PreviousData"), String)
      End Get
      Set(Value As String)
        Setter("PreviousData", Value)
      End Set
    End Property

    Public Overridable Property UpdatedData() As String Implements IApplicationGdprDataUpdateHistory.UpdatedData
      Get
        Return CType(Getter("UpdatedData"), String)
      End Get
      Set(Value As String)
        Setter("UpdatedData", Value)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so callers can
    ''' only read them; their values come from loading or schema defaults.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationGdprDataUpdateHistory.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationGdprDataUpdateHistory.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationGdprDataUpdateHistory.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationGdprDataUpdateHistory.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only like the audit fields; the string form matches the schema's "0" default.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As String Implements IApplicationGdprDataUpdateHistory.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), String)
      End Get
    End Property

    ''' <summary>
    ''' Returns only properties carrying BindableAttribute(True), taken from App.TypeCache for the
    ''' type mapped to the item interface, then ordered by PropertySortOrder.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim PD As System.ComponentModel.PropertyDescriptorCollection
      Dim AttributesList(0) As Attribute

      Dim PropertySortOrder As String() = {"ApplicationGdprDataUpdateHistoryId", _
                                           "MasterCustomerId", _
                                           "SubCustomerId", _
                                           "DateRequested", _
                                           "DateFulfilled", _
                                           "PreviousData", _
                                           "UpdatedData", _
                                           "AddedBy", _
                                           "AddedOn", _
                                           "ChangedBy", _
                                           "ChangedOn", _
                                           "ConcurrencyId"}

      ' Exclude unwanted properties
      AttributesList(0) = New System.ComponentModel.BindableAttribute(True)

      ' Return properties for implemented class
      PD = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationGdprDataUpdateHistory)), AttributesList)

      ' PropertyDescriptorCollection.Sort puts the listed names first in list order and sorts any
      ' remaining properties alphabetically after them, so a new property missing from the list
      ' still appears but at the end.
      Return PD.Sort(PropertySortOrder)

    End Function

  End Class

End Namespace
