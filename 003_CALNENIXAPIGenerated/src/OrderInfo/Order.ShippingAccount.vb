' Describes the rows of the ORD_SHIPPING_ACCOUNT table as a bindable, serializable collection and
' item pair. Each row ties an organization, org unit, ship-via code, country and effective begin
' date to an income account. InitializeClass resolves the concrete list and item types from their
' interfaces, and InitializeSchema then lists every column with its key position and limits. The
' five-argument Fill turns the key values into filter entries before loading. Item properties read
' and write through the base Getter and Setter by schema property name, so those names must match
' the schema entries exactly.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
  ''' <summary>
  ''' Typed collection of shipping-account items; it supplies this table's schema to the base
  ''' collection and narrows the base Item, Add, AddNew and Remove members to the
  ''' IOrderShippingAccount interface.
  ''' </summary>
  <Serializable()> _
  <ListBindable(True), Bindable(True), Description("A collection of OrderShippingAccount objects.")> _
  Public Class OrderShippingAccounts
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderShippingAccounts

    Public Sub New()
      MyBase.New
    End Sub

    Public Sub New(ByVal OrgId As String, _
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Takes a name and a parent object; a name given here survives InitializeClass, which only
    ''' sets a default when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Hands the serialization data to the base so a serialized collection can be rebuilt with its
    ''' own state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ' ****************************************************
    ' Initializes the class def for this collection.
    ' ****************************************************
    Protected Overrides Sub InitializeClass()
      ' The default name applies only when no name was supplied, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Me.Name.Length = 0 Then
        Me.Name = "OrderShippingAccounts"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
      _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingAccounts)
      ' The list and item types come from whatever concrete class the application maps to each
      ' interface, not from these classes directly, so a mapped subtype is used when one is
      ' registered.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderShippingAccount)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingAccount _
      Implements IOrderShippingAccounts.Item
      Get
        ' Valid indexes run from 0 to Count - 1; anything else returns Nothing instead of
        ' throwing, e.g. with three items both -1 and 3 give Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderShippingAccount)
        Else
          Return Nothing
        End If
      End Get
    End Property
    ''' <summary>
    ''' Loads the accounts matching the five key parts. Reset comes first so criteria from an
    ''' earlier call do not pile up, then the parameterless Fill runs with the new filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
                                ByVal OrganizationUnitId As String, _
                                ByVal ShipViaCode As String, _
                                ByVal CountryCode As String, _
                                ByVal EffectiveBeginDate As Date) Implements IOrderShippingAccounts.Fill

      Me.Filter.Reset()
      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Filter.Add("ShipViaCode", ShipViaCode)
      Me.Filter.Add("CountryCode", CountryCode)
      ' CStr formats the date with the current culture's date format and leaves out the time when
      ' it is midnight, so the filter text depends on the culture the process runs under.
      Me.Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1, which is the new item's index when the base appends at the end; adding to
    ''' a two-item list returns 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingAccount) As Integer Implements CALNENIX.API.OrderInfo.IOrderShippingAccounts.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingAccount Implements CALNENIX.API.OrderInfo.IOrderShippingAccounts.AddNew
      ' DirectCast throws InvalidCastException if the base returns an object that does not
      ' implement IOrderShippingAccount.
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderShippingAccount)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag before handing it back as the
    ''' item interface; unlike AddNew it does not go through MyBase.AddNew.
    ''' </summary>
    Public Shadows Function CreateNew() As IOrderShippingAccount _
                             Implements IOrderShippingAccounts.CreateNew
      Dim o As IBusinessObject = Me.BaseCreateNew()
      o.IsNewObjectFlag = True
      Return CType(o, IOrderShippingAccount)
    End Function
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingAccount) Implements CALNENIX.API.OrderInfo.IOrderShippingAccounts.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection: twelve properties, five of which form the key.
    ''' The key is OrganizationId 1, OrganizationUnitId 2, ShipViaCode 3, CountryCode 4 and
    ''' EffectiveBeginDate 5, the same five values the parameterized Fill filters on.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim s As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      ' Reads _ListInterface, which InitializeClass sets; if this ran first, FullName would be
      ' read from Nothing and throw.
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Order Shipping Account"
      s.TableName = "ORD_SHIPPING_ACCOUNT"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim m As CALNENIX.API.Core.StringValuePropertyInfo

      ' Add the value property definition objects for this class to the schema.
      m = New CALNENIX.API.Core.StringValuePropertyInfo
      With m
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Organization"
        .Description = " This value property displays the organization Id."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition gives the place of this column in the composite key, not the order in which
        ' properties are added to the schema.
        .KeyPosition = 1
        .MaxLength = 8
        ' Uppercase capitalization applies to the organization, org unit, country and user
        ' columns; IncomeAccount sets no such rule.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "ORG"
      End With
      s.Add(m)

      Dim lv As CALNENIX.API.Core.StringValuePropertyInfo
      lv = New CALNENIX.API.Core.StringValuePropertyInfo
      With lv
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "ORG"
      End With
      s.Add(lv)

      Dim lt2 As CALNENIX.API.Core.StringValuePropertyInfo : lt2 = New CALNENIX.API.Core.StringValuePropertyInfo
      With lt2
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Country"
        .Description = "This value property displays the country code."
        .IsValueType = True
        .IsRequired = True
        ' Key position 4 is given while position 3 belongs to ShipViaCode, which is added last,
        ' which shows that positions do not follow the order of addition.
        .KeyPosition = 4
        .MaxLength = 5
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "COUNTRY_CODE"
      End With
      s.Add(lt2)

      Dim dt3 As CALNENIX.API.Core.DateValuePropertyInfo : dt3 = New CALNENIX.API.Core.DateValuePropertyInfo
      With dt3
        .Name = "EffectiveBeginDate"
        .ColumnName = "EFFECTIVE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Begin Date"
        .Description = "This value property displays the effective begin date."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 5
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      s.Add(dt3)

      ' The end date is neither required nor part of the key, unlike the begin date.
      Dim dt4 As CALNENIX.API.Core.DateValuePropertyInfo : dt4 = New CALNENIX.API.Core.DateValuePropertyInfo
      With dt4
        .Name = "EffectiveEndDate"
        .ColumnName = "EFFECTIVE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "End Date"
        .Description = "This value property displays the effective end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      s.Add(dt4)

      ' IncomeAccount is required with a 32-character limit, but it has no key position, so it is
      ' the mapped value and not part of the lookup.
      Dim st1 As CALNENIX.API.Core.StringValuePropertyInfo : st1 = New CALNENIX.API.Core.StringValuePropertyInfo
      With st1
        .Name = "IncomeAccount"
        .ColumnName = "INCOME_ACCOUNT"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Income Account"
        .Description = "This value property displays the income account."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 32
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "ACCOUNT_NO"
      End With
      s.Add(st1)

      ' Reusing m is harmless because a fresh instance is assigned; the OrganizationId entry added
      ' earlier still refers to its own object.
      m = New CALNENIX.API.Core.StringValuePropertyInfo
      With m
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "USER_ID"
      End With
      s.Add(m)

      Dim addedOnInfo As CALNENIX.API.Core.DateValuePropertyInfo
      addedOnInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      s.Add(addedOnInfo)

      Dim dn As CALNENIX.API.Core.StringValuePropertyInfo
      dn = New CALNENIX.API.Core.StringValuePropertyInfo
      With dn
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the last person to modify the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "USER_ID"
      End With
      s.Add(dn)

      Dim changedOnInfo As CALNENIX.API.Core.DateValuePropertyInfo
      changedOnInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "datetime"
      End With
      s.Add(changedOnInfo)

      Dim concurrencyInfo As CALNENIX.API.Core.LongValuePropertyInfo
      concurrencyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
      With concurrencyInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrencey ID."
        .IsValueType = True
        .MinValue = 0
        ' The upper bound 999999999999 is beyond the Integer range, so the literal is a Long,
        ' matching the Long property type.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Shared
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyInfo)

      ' ShipViaCode is a code property of type AppCode rather than a plain string. Its Subsystem
      ' "ORD" and Type "SHIP_VIA" parameters select which code list its values are drawn from.
      Dim fk1 As CALNENIX.API.Core.CodePropertyInfo : fk1 = New CALNENIX.API.Core.CodePropertyInfo
      With fk1
        .Name = "ShipViaCode"
        .ColumnName = "SHIP_VIA_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Ship-Via"
        .Description = "This code property displays the Ship-Via code."
        .KeyPosition = 3
        ' High fill priority and advanced-search availability are set only on this property in the
        ' schema.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Shared
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
      End With
      s.Add(fk1)
      ' The schema is registered only after all twelve property definitions have been added to it.
      Me.Schemas.Add(s)
    End Sub

    ''' <summary>
    ''' Finds the concrete item type and, if it has a public shared PropertyDescriptors
    ''' (FlattenHierarchy also finds an inherited one), returns that method's result. When the
    ''' mapped type is OrderShippingAccount this yields its ordered, bindable list; otherwise it
    ''' falls back to TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IOrderShippingAccount))
      Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static)
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' Invoke receives Nothing for both the target and the arguments because the method is
        ' shared and takes no parameters.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class

  ''' <summary>
  ''' One shipping-account row; every value comes from the base object's storage by schema property
  ''' name, and ContainerType ties it to OrderShippingAccounts.
  ''' </summary>
  <Serializable()> _
  <Description("Order Shipping Account")> _
  Public Class OrderShippingAccount
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderShippingAccount

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Creates an item inside a container with no backing DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
                   ByVal Row As DataRow)
      ' Creates an item inside a container, backed by an existing DataRow.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names OrderShippingAccounts as the collection class for this item.
        Return GetType(OrderShippingAccounts)
      End Get
    End Property

    Public Overridable Property OrganizationId() As String Implements IOrderShippingAccount.OrganizationId
      Get
        ' The string passed to Getter and Setter must equal the schema property name; a mismatch
        ' fails at run time, not at compile time.
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal value As String)
        Setter("OrganizationId", value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IOrderShippingAccount.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal value As String)
        Setter("OrganizationUnitId", value)
      End Set
    End Property

    Public Overridable Property ShipViaCode As ICode Implements IOrderShippingAccount.ShipViaCode
      Get
        ' ShipViaCode holds a code object, not text; ShipViaCodeString gives the text form.
        Return CType(Getter("ShipViaCode"), ICode)
      End Get
      Set(ByVal value As ICode)
        Setter("ShipViaCode", value)
      End Set
    End Property

    Public Property ShipViaCodeString() As String
      Get
        ' Reads through Getter's two-argument overload with True, unlike the typed ShipViaCode
        ' property.
        Return CStr(Getter("ShipViaCode", True))
      End Get
      Set(ByVal Value As String)
        ' Looks up Value in the list of the current ShipViaCode, converts the match with
        ' ToCodeObject and assigns it through ShipViaCode. The current ShipViaCode must therefore
        ' already be set, because List is called on it.
        Me.ShipViaCode = Me.ShipViaCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property CountryCode() As String Implements IOrderShippingAccount.CountryCode
      Get
        Return CStr(Getter("CountryCode"))
      End Get
      Set(ByVal Value As String)
        Setter("CountryCode", Value)
      End Set
    End Property

    Public Overridable Property EffectiveBeginDate() As Date Implements IOrderShippingAccount.EffectiveBeginDate
      Get
        Return CDate(Getter("EffectiveBeginDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("EffectiveBeginDate", Value)
      End Set
    End Property

    Public Overridable Property EffectiveEndDate() As Date Implements IOrderShippingAccount.EffectiveEndDate
      Get
        ' If Getter returns Nothing, which can matter for this optional column, CDate yields the
        ' default Date value rather than throwing.
        Return CDate(Getter("EffectiveEndDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("EffectiveEndDate", Value)
      End Set
    End Property

    Public Overridable Property IncomeAccount() As String Implements IOrderShippingAccount.IncomeAccount
      Get
        Return CStr(Getter("IncomeAccount"))
      End Get
      Set(ByVal Value As String)
        Setter("IncomeAccount", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties are read-only here: no Setter is exposed, so their
    ''' values come only from what is loaded.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IOrderShippingAccount.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderShippingAccount.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderShippingAccount.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderShippingAccount.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderShippingAccount.ConcurrencyId
      Get
        ' CLng converts the stored value to match the Long type declared in the schema.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Returns the bindable properties of the concrete item type in a fixed order. The attributes
    ''' array keeps only descriptors marked Bindable(True), and Sort orders them by the twelve names
    ''' in fields, so OrganizationId comes first and ConcurrencyId last.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' fields(11) declares indexes 0 to 11, room for exactly the twelve schema property names
      ' assigned below.
      Dim fields(11) As String
      Dim attributes(0) As Attribute
      fields(0) = "OrganizationId"
      fields(1) = "OrganizationUnitId"
      fields(2) = "ShipViaCode"
      fields(3) = "CountryCode"
      fields(4) = "EffectiveBeginDate"
      fields(5) = "EffectiveEndDate"
      fields(6) = "IncomeAccount"
      fields(7) = "AddedBy"
      fields(8) = "AddedOn"
      fields(9) = "ChangedBy"
      fields(10) = "ChangedOn"
      fields(11) = "ConcurrencyId"
      attributes(0) = New BindableAttribute(True)
      Dim pdc As PropertyDescriptorCollection = _
        [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IOrderShippingAccount)), attributes)
      Return pdc.Sort(fields)
    End Function

  End Class

End Namespace
