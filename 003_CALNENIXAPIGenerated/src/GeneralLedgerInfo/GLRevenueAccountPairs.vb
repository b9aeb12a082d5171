' A typed, serializable, bindable collection of revenue and deferred account pair records, built
' on the shared business object collection base. InitializeClass resolves the list and item
' runtime types from their interfaces at run time. InitializeSchema then describes every item
' property, its column in FGL_REVENUE_ACCOUNT_PAIR, its key position, its lookup rules and its
' links to account master records. The five-argument Fill builds a filter from the composite key
' and hands loading to the base Fill. Add, AddNew, CreateNew, Remove and Item expose the base
' operations through the item interface, and the shared PropertyDescriptors gives binding metadata
' without an instance.
Imports System.Runtime.Serialization

Namespace GeneralLedgerInfo
	''' <summary>
	''' ListBindable and Bindable mark the collection for data binding. Serializable works with the
	''' SerializationInfo constructor below, which passes stored state to the base.
	''' </summary>
	<System.ComponentModel.Description("A collection of GLRevenueAccountPair objects."), Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
	Public Class GLRevenueAccountPairs
    Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs

#Region " Synthetic Properties "
		''' <summary>
		''' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
		''' 2 return items, while 3 or -1 return Nothing. On an empty collection every index returns
		''' Nothing.
		''' </summary>
		Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs.Item
			Get
        ' VB's And evaluates both comparisons with no short-circuit, which is harmless here
        ' because neither side has a side effect.
        If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
            ' CType throws InvalidCastException if a stored item does not implement the pair
            ' interface.
            Return CType(Me(nIndex), CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair)
        Else
            Return Nothing
        End If
			End Get
		End Property
#End Region

#Region " Initialization "
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Scopes the collection to an organization and org unit through the base constructor.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Gives the collection a name and a parent business object, so it can hang under another
		''' object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
    ''' <summary>
    ''' Deserialization constructor. The base restores the collection's state from the
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

		''' <summary>
		''' The default name is applied only when Name is empty, so a nonempty name that is already
		''' present is kept.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "GLRevenueAccountPairs"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo
			_ListInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
			' The concrete list and item types are looked up from their interfaces through
			' Global.App, not named directly. _ListInterface and _ItemInterface must be set before
			' each lookup, which is why each assignment comes first.
			_ListType = GLobal.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair)
			_ItemType = GLobal.App.GetAPITypeForInterface(_ItemInterface)
		End Sub
#End Region

#Region " Fill Method "
		''' <summary>
		''' The five arguments are exactly the five key columns (key positions 1 to 5 in the
		''' schema), so a call with all five targets one composite key.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
        ByVal OrganizationUnitId As String, _
        ByVal Subsystem As String, _
        ByVal RevenueAccount As String, _
        ByVal DeferredAccount As String)
			' Clears criteria from any earlier call. Without this, filters from a previous Fill
			' would pile up with the new ones.
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("DeferredAccount", DeferredAccount)
      Filter.Add("RevenueAccount", RevenueAccount)
      Filter.Add("Subsystem", Subsystem)
			' The parameterless base Fill then loads using the filter just built.
			Fill()
		End Sub
#End Region

#Region " Add Method "
		''' <summary>
		''' Returns the new item's index, taken from Count after the base append. With two items
		''' already present, Count becomes 3 and the method returns 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair) As Integer Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs.Add
			MyBase.Add(Item)
			Return Count - 1
		End Function
#End Region

#Region " AddNew Method "
		''' <summary>
		''' DirectCast throws if the base returns an object that does not implement the pair
		''' interface.
		''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs.AddNew
			Return DirectCast(MyBase.AddNew, CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair)
		End Function
#End Region

#Region " CreateNew Method "
		''' <summary>
		''' Builds an item through BaseCreateNew and flags it as new. Unlike AddNew, nothing here
		''' adds it to the collection, so the caller must call Add to keep it. The return relies on
		''' implicit conversion from IBusinessObject to the item interface.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs.CreateNew
			Dim Item As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
			Item.IsNewObjectFlag = True
			Return Item
		End Function
#End Region

#Region " Remove Method "
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair) Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs.Remove
			MyBase.Remove(Item)
		End Sub
#End Region

#Region " Schema "
		''' <summary>
		''' Builds one schema and registers it at the end. It reads _ListInterface, so
		''' InitializeClass must already have run, or FullName would fail on Nothing.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
      Dim SchemaInfo As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
      SchemaInfo.Name = _ListInterface.FullName
      SchemaInfo.ItemCaption = "GL Revenue Account Pair"
      SchemaInfo.TableName = "FGL_REVENUE_ACCOUNT_PAIR"
      SchemaInfo.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' Organization ID is key part 1: required, at most 8 characters, uppercased.
      Dim OrganizationIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With OrganizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' Key positions across this schema are OrganizationId 1, OrganizationUnitId 2, Subsystem
        ' 3, RevenueAccount 4 and DeferredAccount 5. This is the same set the five-argument Fill
        ' filters on.
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "ORG"
      End With
      SchemaInfo.Add(OrganizationIdInfo)

      Dim OrganizationUnitIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With OrganizationUnitIdInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "ORG"
      End With
      SchemaInfo.Add(OrganizationUnitIdInfo)

      ' Four audit columns follow. Only AddedBy is marked required; ChangedBy, AddedOn and
      ' ChangedOn are not.
      Dim AddedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With AddedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "USER_ID"
      End With
      SchemaInfo.Add(AddedByInfo)

      ' Both date audit properties use DateValuePropertyInfo with no length or range limits.
      Dim AddedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With AddedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "datetime"
      End With
      SchemaInfo.Add(AddedOnInfo)

      Dim ChangedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
      With ChangedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "USER_ID"
      End With
      SchemaInfo.Add(ChangedByInfo)

      Dim ChangedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
      With ChangedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "datetime"
      End With
      SchemaInfo.Add(ChangedOnInfo)

      ' ConcurrencyId is an Int64 allowed from 0 up to twelve nines.
      Dim ConcurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
      With ConcurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        ' The literal is too large for Integer, so VB types it as Long, which matches the Int64
        ' property type.
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "CONCURRENCY_ID"
      End With
      SchemaInfo.Add(ConcurrencyIdInfo)

      Dim SystemDefaultFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With SystemDefaultFlagInfo
        .Name = "SystemDefaultFlag"
        .ColumnName = "SYSTEM_DEFAULT_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "System Default"
        .Description = "This value property allows for the setting of the System Default flag."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "YES_NO"
      End With
      SchemaInfo.Add(SystemDefaultFlagInfo)

      Dim ActiveFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
      With ActiveFlagInfo
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Active"
        .Description = "This value property will be used to Active/Inactive flag for Revenue Account Pairs"
        .IsValueType = True
        ' ActiveFlag is the only property in this schema given a DefaultValue.
        .DefaultValue = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .TypeRef = "YES_NO"
      End With
      SchemaInfo.Add(ActiveFlagInfo)

      ' Account properties are CodePropertyInfo lookups of type AccountNumber. The third
      ' CodeParameter argument is False where the second is a fixed code list and True where it
      ' names a column of this table.
      Dim DeferredAccountInfo As New CALNENIX.API.Core.CodePropertyInfo
      With DeferredAccountInfo
        .Name = "DeferredAccount"
        .ColumnName = "DEFERRED_ACCOUNT"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Key
        .Type = GetType(CALNENIX.API.Core.AccountNumber)
        .Caption = "Deferred Account"
        .Description = "Deferred Account"
        .KeyPosition = 5
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        ' The deferred account accepts class codes L or R and function codes DEFREV or REV. The
        ' revenue account below is limited to R and REV, so a deferred account can be chosen from
        ' a wider set.
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account_class_code", "L,R", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account_function_code", "DEFREV,REV", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account", "DEFERRED_ACCOUNT", True))
      End With
      SchemaInfo.Add(DeferredAccountInfo)

      ' The two company lookups are Key-typed and required, but they carry no KeyPosition, so they
      ' are not part of the composite key. Each is narrowed by the ORG_ID column.
      Dim DeferredCompanyAccountInfo As New CALNENIX.API.Core.CodePropertyInfo
      With DeferredCompanyAccountInfo
        .Name = "DeferredCompanyAccount"
        .ColumnName = "DEFERRED_COMPANY_ACCOUNT"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Key
        .Type = GetType(CALNENIX.API.Core.FGLCompanyLookup)
        .Caption = "Deferred Company"
        .Description = "Deferred Company"
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      SchemaInfo.Add(DeferredCompanyAccountInfo)

      Dim RevenueAccountInfo As New CALNENIX.API.Core.CodePropertyInfo
      With RevenueAccountInfo
        .Name = "RevenueAccount"
        .ColumnName = "REVENUE_ACCOUNT"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Key
        .Type = GetType(CALNENIX.API.Core.AccountNumber)
        .Caption = "Revenue Account"
        .Description = "Revenue Account"
        .KeyPosition = 4
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account_class_code", "R", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account_function_code", "REV", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("account", "REVENUE_ACCOUNT", True))
      End With
      SchemaInfo.Add(RevenueAccountInfo)

      Dim RevenueCompanyAccountInfo As New CALNENIX.API.Core.CodePropertyInfo
      With RevenueCompanyAccountInfo
        .Name = "RevenueCompanyAccount"
        .ColumnName = "REVENUE_COMPANY_ACCOUNT"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Key
        .Type = GetType(CALNENIX.API.Core.FGLCompanyLookup)
        .Caption = "Revenue Company"
        .Description = "Revenue Company"
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
      End With
      SchemaInfo.Add(RevenueCompanyAccountInfo)

      ' Subsystem is key part 3. Its lookup passes a fixed Product_Flag of Y.
      Dim SubsystemInfo As New CALNENIX.API.Core.CodePropertyInfo
      With SubsystemInfo
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Key
        .Type = GetType(CALNENIX.API.Core.AppSubsystem)
        .Caption = "Subsystem"
        .Description = "Subsystem"
        .KeyPosition = 3
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Product_Flag", "Y", False))
      End With
      SchemaInfo.Add(SubsystemInfo)

      ' A read-only association to at most one account master record (MinOccurs 0, MaxOccurs 1).
      ' It matches on OrganizationId and on RevenueAccount against the master's Account.
      ' OrganizationUnitId takes no part, so a pair in org X with revenue account A links to the
      ' master with OrganizationId X and Account A, whatever its org unit.
      Dim RevenueAccountInfoList As New CALNENIX.API.Core.ListPropertyInfo
      With RevenueAccountInfoList
        .Name = "RevenueAccountInfo"
        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ReadOnly_List
        .Caption = "Revenue Account Info"
        .Description = "This list property displays information about the revenue account."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RevenueAccount", "Account", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
      End With
      SchemaInfo.Add(RevenueAccountInfoList)

      ' The same association as above, keyed on DeferredAccount instead of RevenueAccount.
      Dim DeferredAccountInfoList As New CALNENIX.API.Core.ListPropertyInfo
      With DeferredAccountInfoList
        .Name = "DeferredAccountInfo"
        .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ReadOnly_List
        .Caption = "Deferred Account Info"
        .Description = "This list property displays information about the deferred account."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
        .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("DeferredAccount", "Account", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Exposed
      End With
      SchemaInfo.Add(DeferredAccountInfoList)

      ' Only after this Add is the built schema visible through Schemas.
      Schemas.Add(SchemaInfo)
		End Sub
#End Region

#Region " PropertyDescriptors Shared Method "
    ''' <summary>
    ''' Shared, so it can supply binding metadata with no collection instance. It resolves the item
    ''' type the same way InitializeClass does. It then looks for a public static
    ''' PropertyDescriptors method, and FlattenHierarchy lets that method come from a base class.
    ''' </summary>
    Public shared Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection
      Dim itemType as Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.Api.GeneralLedgerInfo.IGLRevenueAccountPair))
      Dim method As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			
      ' When the item type has no such method, it falls back to the standard TypeDescriptor
      ' properties of the item type.
      If method Is Nothing then
        return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      Else
        ' Invoked with no target object and no arguments, as fits a static method. DirectCast
        ' throws if the method returns anything other than a PropertyDescriptorCollection.
        return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

	End Class
End Namespace
