' Typed collection of GL shipping account business objects built on BusinessObjectCollection. The
' InitializeClass override binds the list and item interfaces to concrete API types looked up
' through App. The InitializeSchema override describes how each item maps onto columns of the
' FGL_SHIPPING_ACCOUNT table, including a six-part key and two links to account master records.
' The Fill overload loads rows by rebuilding the shared Filter from the six key values and then
' calling the parameterless Fill. The remaining members wrap base collection calls so callers work
' with IGLShippingAccount, and the shared PropertyDescriptors asks the resolved item type for its
' descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' ListBindable and Bindable mark the collection for data binding, and Serializable goes with the
  ''' deserialization constructor below.
  ''' </summary>
  <Serializable(), ListBindable(True), Description("A collection of GLShippingAccount objects."), Bindable(True)> _
  Public Class GLShippingAccounts
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The organization and org unit values are passed straight to the base constructor; nothing is
    ''' stored here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name supplied here is kept by InitializeClass, which only fills in a default name when
    ''' Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Used when the collection is rebuilt from serialized data; it only forwards info and context
    ''' to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region 'Constructors

#Region "App Level Functions"

    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced, so a name already set through the Name/ParentObject
      ' constructor survives initialization.
      If Me.Name.Length = 0 Then Me.Name = "GLShippingAccounts"
      Me.CALNENIXNamespace = NamespaceEnum.GeneralLedgerInfo
      _ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts)
      ' _ListInterface must be assigned on the previous line because it is read here; the same
      ' order holds for _ItemInterface and _ItemType below.
      _ListType = App.GetAPITypeForInterface(Me._ListInterface)
      _ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount)
      _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Custom Properties"

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0 to
        ' 2 return an item, while 3 or -1 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return Me.Items.Item(nIndex)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Custom Methods"

    ''' <summary>
    ''' Reset clears earlier criteria first, so a second call does not stack onto the filter from a
    ''' previous call. The six names added match the six schema properties that carry a KeyPosition,
    ''' so a call names one full key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CompanyNumber As String, ByVal Subsystem As String, ByVal ShipViaCode As String, ByVal EffectiveBeginDate As Date)
      [Filter].Reset()
      [Filter].Add("OrganizationId", OrganizationId)
      [Filter].Add("OrganizationUnitId", OrganizationUnitId)
      [Filter].Add("ShipViaCode", ShipViaCode)
      [Filter].Add("EffectiveBeginDate", EffectiveBeginDate)
      [Filter].Add("CompanyNumber", CompanyNumber)
      [Filter].Add("Subsystem", Subsystem)
      Fill()
    End Sub

    ''' <summary>
    ''' The returned index is Count - 1 after the base Add: with two items already present, adding a
    ''' third returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Returns whatever the base AddNew produces, exposed as the item interface.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts.AddNew
      Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Unlike AddNew, this creates the object through BaseCreateNew and sets IsNewObjectFlag on it
    ''' before handing it back.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts.CreateNew
      Dim tmp As IBusinessObject = MyBase.BaseCreateNew()
      tmp.IsNewObjectFlag = True
      Return tmp
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount) Implements CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' The schema name comes from _ListInterface.FullName, so InitializeClass must have set
    ''' _ListInterface before this runs.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim s As ISchema
      s = New Schema
      s.Name = Me._ListInterface.FullName
      s.ItemCaption = "GL Shipping Account"
      s.TableName = "FGL_SHIPPING_ACCOUNT"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The key spans six properties: OrganizationId 1, OrganizationUnitId 2, CompanyNumber 3,
      ' Subsystem 4, ShipViaCode 5 and EffectiveBeginDate 6.
      Dim organizationIdInfo As New StringValuePropertyInfo
      With organizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' Organization and org unit IDs are limited to 8 characters and use the upper-case
        ' capitalization rule.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.All
        .TypeRef = "ORG"
      End With
      s.Add(organizationIdInfo)

      Dim organizationUnitIdInfo As New StringValuePropertyInfo
      With organizationUnitIdInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.All
        .TypeRef = "ORG"
      End With
      s.Add(organizationUnitIdInfo)

      Dim effectiveBeginDateInfo As New DateValuePropertyInfo
      With effectiveBeginDateInfo
        .Name = "EffectiveBeginDate"
        .ColumnName = "EFFECTIVE_BEGIN_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Begin Date"
        .Description = "This value property displays the effective begin date."
        .IsValueType = True
        .IsRequired = True
        ' IsReadOnly.OnUpdate locks this value once the record exists; CompanyNumber, Subsystem,
        ' EffectiveEndDate and PackingSlipGroupByCode are set the same way.
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 6
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      s.Add(effectiveBeginDateInfo)

      ' The end date has no key position and is not required, so a row may leave it empty.
      Dim effectiveEndDateInfo As New DateValuePropertyInfo()
      With effectiveEndDateInfo
        .Name = "EffectiveEndDate"
        .ColumnName = "EFFECTIVE_END_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "End Date"
        .Description = "This value property displays the effective end date."
        .IsValueType = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      s.Add(effectiveEndDateInfo)

      ' Of the four audit columns, only AddedBy is marked required; AddedOn, ChangedBy and
      ' ChangedOn are optional.
      Dim addedByInfo As New StringValuePropertyInfo
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        ' User IDs in the audit columns allow up to 20 characters and use the upper-case rule.
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.All
        .TypeRef = "USER_ID"
      End With
      s.Add(addedByInfo)

      Dim addedOnInfo As New DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      s.Add(addedOnInfo)

      Dim changedByInfo As New StringValuePropertyInfo
      With changedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person to last modify the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.All
        .TypeRef = "USER_ID"
      End With
      s.Add(changedByInfo)

      Dim changedOnInfo As New DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      s.Add(changedOnInfo)

      Dim concurrencyIdInfo As New LongValuePropertyInfo
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        ' The allowed range is 0 through 999999999999, a twelve-digit upper bound.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.All
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyIdInfo)

      ' Code properties use a lookup type in place of a plain value type; here the lookup is
      ' AppCode with fixed Subsystem and Type parameters.
      Dim shipViaCodeInfo As New CodePropertyInfo
      With shipViaCodeInfo
        .Name = "ShipViaCode"
        .ColumnName = "SHIP_VIA_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Ship-Via"
        .Description = "Ship-Via"
        .KeyPosition = 5
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        ' In this schema the third CodeParameter argument is True only where the value is one of
        ' this table's column names, such as ORG_ID or DEFERRED_SHIPPING_ACCOUNT, and False where
        ' it is a literal.
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
      End With
      s.Add(shipViaCodeInfo)

      Dim companyNumberInfo As New CodePropertyInfo
      With companyNumberInfo
        .Name = "CompanyNumber"
        .ColumnName = "COMPANY_NUMBER"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(FGLCompanyLookup)
        .Caption = "Company"
        .Description = "Company"
        .KeyPosition = 3
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.All
        ' The company lookup takes its ORG_ID parameter from the row's own ORG_ID column.
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      s.Add(companyNumberInfo)

      Dim deferredShippingAccountInfo As New CodePropertyInfo
      With deferredShippingAccountInfo
        .Name = "DeferredShippingAccount"
        .ColumnName = "DEFERRED_SHIPPING_ACCOUNT"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AccountNumber)
        .Caption = "Deferred Shipping Account"
        .Description = "Deferred Shipping Account"
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        ' The deferred account accepts a comma-separated list of class codes, while the revenue
        ' account below accepts the single code R.
        .Parameters.Add(New CodeParameter("account_class_code", "A,L,X,R", False))
        .Parameters.Add(New CodeParameter("account", "DEFERRED_SHIPPING_ACCOUNT", True))
      End With
      s.Add(deferredShippingAccountInfo)

      Dim shippingRevenueAccountInfo As New CodePropertyInfo
      With shippingRevenueAccountInfo
        .Name = "ShippingRevenueAccount"
        .ColumnName = "SHIPPING_REVENUE_ACCOUNT"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AccountNumber)
        .Caption = "Shipping Revenue Account"
        .Description = "Shipping Revenue Account"
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .Parameters.Add(New CodeParameter("account_class_code", "R", False))
        .Parameters.Add(New CodeParameter("account", "SHIPPING_REVENUE_ACCOUNT", True))
      End With
      s.Add(shippingRevenueAccountInfo)

      ' Subsystem is key part 4 and cannot be changed on update; its lookup passes the literal
      ' Product_Flag parameter Y.
      Dim subsystemInfo As New CodePropertyInfo
      With subsystemInfo
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppSubsystem)
        .Caption = "Subsystem"
        .Description = "Subsystem"
        .KeyPosition = 4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.All
        .Parameters.Add(New CodeParameter("Product_Flag", "Y", False))
      End With
      s.Add(subsystemInfo)

      Dim packingSlipGroupByCodeInfo As New CodePropertyInfo
      With packingSlipGroupByCodeInfo
        .Name = "PackingSlipGroupByCode"
        .ColumnName = "PACKING_SLIP_GROUP_BY"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Packing Slip Group By"
        .Description = "PackingSlipGroupBy"
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.All
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
        .Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
      End With
      s.Add(packingSlipGroupByCodeInfo)

      ' This list property has no ColumnName because it is not stored. It links to at most one
      ' IGLAccountMaster row whose OrganizationId and Account match this row's OrganizationId and
      ' DeferredShippingAccount.
      Dim deferredShippingAccountListInfo As New ListPropertyInfo
      With deferredShippingAccountListInfo
        .Name = "DeferredShippingAccountinfo"

        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
        .PropertyType = PropertyTypeEnum.ListItem
        .Caption = "DeferredShippingAccountinfo"
        .Description = "This list property displays information about the deferred shipping account."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
        .Relationship.Add(New RelationshipPair("DeferredShippingAccount", "Account", True))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.All
      End With
      s.Add(deferredShippingAccountListInfo)

      ' Same link as above, matched on ShippingRevenueAccount instead, with MinOccurs 0 allowing
      ' no matching account master.
      Dim shippingRevenueAccountListInfo As New ListPropertyInfo
      With shippingRevenueAccountListInfo
        .Name = "ShippingRevenueAccountinfo"

        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
        .PropertyType = PropertyTypeEnum.ListItem
        .Caption = "ShippingRevenueAccountinfo"
        .Description = "This list property displays information about the shipping revenue account."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
        .Relationship.Add(New RelationshipPair("ShippingRevenueAccount", "Account", True))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.All
      End With
      s.Add(shippingRevenueAccountListInfo)

      ' The schema is registered only after every property has been added to it.
      Me.Schemas.Add(s)
    End Sub
#End Region

#Region " Property Descriptor "

    ''' <summary>
    ''' Shared, so it works without an instance: it resolves the item API type, then looks for a
    ''' public static PropertyDescriptors method, including inherited ones through FlattenHierarchy.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim m As Reflection.MethodInfo

      Dim apiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLShippingAccount))
      m = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      ' When the item type has no such method, the descriptors come from
      ' TypeDescriptor.GetProperties on that type.
      If m Is Nothing Then
        Return TypeDescriptor.GetProperties(apiType)
      Else
        ' The method is invoked with no target and no arguments, matching a shared parameterless
        ' member, and its result is cast to PropertyDescriptorCollection.
        Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
