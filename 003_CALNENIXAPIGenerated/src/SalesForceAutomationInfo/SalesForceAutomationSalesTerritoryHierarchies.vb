' Provides a typed, data-bindable collection of sales territory hierarchy business objects, built
' on BusinessObjectCollection and resolved through the API's interface-to-type mapping. The
' InitializeClass override records the list and item interfaces and looks up their concrete types
' with App.GetAPITypeForInterface. The InitializeSchema override then names its schema after that
' list interface and maps each property to a column of the SFA_SALES_TERRITORY_HIERARCHY table. It
' also declares two one-to-one links into the sales territory collection. The typed Item, Add,
' AddNew and Remove members only cast between the item interface and IBusinessObject and hand the
' work to the base class. Fill by id narrows the shared Filter to one hierarchy id before loading.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Data.OleDb

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.Interfaces

Namespace SalesForceAutomationInfo
  ''' <summary>
  ''' Serializable pairs with the deserialization constructor below, and ListBindable and Bindable
  ''' let the collection act as a data-binding list.
  ''' </summary>
  <Serializable(), 
   ListBindable(True), 
   Bindable(True), 
   Description("A collection of Sales Force Automation Sales Territory Hierarchy objects")>
  Public Class SalesForceAutomationSalesTerritoryHierarchies
    Inherits BusinessObjectCollection
    Implements ISalesForceAutomationSalesTerritoryHierarchies

#Region " Construction "

    Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Hands the organization and organization unit ids to the base class; what the base does with
    ''' them is decided there.
    ''' </summary>
    Sub New(ByVal OrgId As String,
            ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
    ''' signature; all serialized state is restored by the base.
    ''' </summary>
    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Must run before InitializeSchema can work, because the schema name is read from
    ''' _ListInterface. _ListInterface and _ItemInterface must be set before their concrete types
    ''' are resolved from them, so a substituted implementation registered for either interface is
    ''' picked up here.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only supplies a default name when none was given, so a non-empty name set earlier is kept.
      If (Me.Name.Length = 0) Then
        Me.Name = "SalesForceAutomationSalesTerritoryHierarchies"
      End If
      Me.CALNENIXNamespace = NamespaceEnum.SalesForceAutomationInfo
      ' The list interface which implements this type ...
      Me._ListInterface = GetType(ISalesForceAutomationSalesTerritoryHierarchies)
      ' The concrete list type which implements this interface ...
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      ' The item interface used by this collection ...
      Me._ItemInterface = GetType(ISalesForceAutomationSalesTerritoryHierarchy)
      ' The concrete item type which implements this interface ...
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Core Public Properties "

    ''' <summary>
    ''' Guards the range itself and returns Nothing instead of throwing: with three items, indexes 0
    ''' to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ISalesForceAutomationSalesTerritoryHierarchy _
      Implements ISalesForceAutomationSalesTerritoryHierarchies.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), ISalesForceAutomationSalesTerritoryHierarchy)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Core Public Methods "

    ''' <summary>
    ''' Reset comes first so conditions left from an earlier fill are dropped; the id is added as
    ''' its decimal string (42 becomes "42"), and the inherited parameterless Fill then loads using
    ''' that single condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SalesTerritoryHierarchyId As Long) _
      Implements ISalesForceAutomationSalesTerritoryHierarchies.Fill
      Me.Filter.Reset()
      Me.Filter.Add("SalesTerritoryHierarchyId", CStr(SalesTerritoryHierarchyId))
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Count - 1 is the new item's index when the base appends at the end; with two items before
    ''' the call it returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ISalesForceAutomationSalesTerritoryHierarchy) As Integer _
      Implements ISalesForceAutomationSalesTerritoryHierarchies.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' The base creates and adds the object; this overload only casts the result to the item
    ''' interface.
    ''' </summary>
    Public Overloads Function AddNew() As ISalesForceAutomationSalesTerritoryHierarchy _
      Implements ISalesForceAutomationSalesTerritoryHierarchies.AddNew
      Return CType(MyBase.AddNew(), ISalesForceAutomationSalesTerritoryHierarchy)
    End Function

    ''' <summary>
    ''' Sets IsNewObjectFlag on the object from BaseCreateNew so it is handled as a new, unsaved
    ''' object; this method is not part of the interface mapping.
    ''' </summary>
    Public Function CreateNew() As ISalesForceAutomationSalesTerritoryHierarchy
      Dim Item As IBusinessObject = MyBase.BaseCreateNew
      Item.IsNewObjectFlag = True
      Return CType(Item, ISalesForceAutomationSalesTerritoryHierarchy)
    End Function

    ''' <summary>
    ''' Casts to IBusinessObject so removal is matched by the base collection's own logic.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ISalesForceAutomationSalesTerritoryHierarchy) _
      Implements ISalesForceAutomationSalesTerritoryHierarchies.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds a single schema whose property names must match what the relationship pairs below
    ''' refer to. Every property info is filled in a With block and then added, and the finished
    ''' schema is appended to Me.Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oSchema As ISchema

      Dim pAddedBy As StringValuePropertyInfo
      Dim pAddedOn As DateValuePropertyInfo
      Dim pChangedBy As StringValuePropertyInfo
      Dim pChangedOn As DateValuePropertyInfo
      Dim pComments As StringValuePropertyInfo
      Dim pConcurrencyId As LongValuePropertyInfo
      Dim pBeginDate As DateValuePropertyInfo
      Dim pEndDate As DateValuePropertyInfo
      Dim pOrganizationId As StringValuePropertyInfo
      Dim pOrganizationUnitId As StringValuePropertyInfo
      Dim pRelatedSalesTerritoryGroupCode As CodePropertyInfo
      Dim pRelatedSalesTerritoryGroupLevelNumber As IntegerValuePropertyInfo
      Dim pRelatedSalesTerritoryInfo As ListPropertyInfo
      Dim pRelatedSalesTerritoryName As StringValuePropertyInfo
      Dim pSalesTerritoryInfo As ListPropertyInfo
      Dim pSalesTerritoryName As StringValuePropertyInfo
      Dim pSalesTerritoryHierarchyId As LongValuePropertyInfo

      oSchema = New Schema()

      ' Identify the list interface ...
      oSchema.Name = Me._ListInterface.FullName

      ' Identify the object ...
      oSchema.ItemCaption = "Sales Force Automation Sales Territory Hierarchy"
      ' The table name together with DatabaseObjectTypeEnum.Table tells the data layer which
      ' database object the columns come from.
      oSchema.TableName = "SFA_SALES_TERRITORY_HIERARCHY"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Sole key column (KeyPosition 1), numbered automatically and fixed after insert; the
      ' allowed range is plus or minus 999,999,999,999.
      pSalesTerritoryHierarchyId = New LongValuePropertyInfo
      With pSalesTerritoryHierarchyId
        .Name = "SalesTerritoryHierarchyId"
        .ColumnName = "SFA_SALES_TERRITORY_HIERARCHY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Sales Territory Hierarchy Id"
        .Description = "Sales Force Automation Sales Territory Hierarchy Id"
        .IsValueType = True
        .IsAutoNumbered = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(pSalesTerritoryHierarchyId)

      ' Organization and organization unit ids are limited to 8 characters, forced to upper case,
      ' and fixed once saved; both act as join keys in the two relationships.
      pOrganizationId = New StringValuePropertyInfo
      With pOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORG"
      End With
      oSchema.Add(pOrganizationId)

      pOrganizationUnitId = New StringValuePropertyInfo
      With pOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "ORG"
      End With
      oSchema.Add(pOrganizationUnitId)

      ' The property is registered as "SalesTerritory", not by the variable's name, and the
      ' relationship pairs refer to that registered name.
      pSalesTerritoryName = New StringValuePropertyInfo
      With pSalesTerritoryName
        .Name = "SalesTerritory"
        .ColumnName = "SALES_TERRITORY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Sales Territory"
        .Description = "Sales Territory"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(pSalesTerritoryName)

      ' Registered as "RelatedSalesTerritory"; this is the name the RelatedSalesTerritoryInfo
      ' relationship matches against the target's SalesTerritory.
      pRelatedSalesTerritoryName = New StringValuePropertyInfo
      With pRelatedSalesTerritoryName
        .Name = "RelatedSalesTerritory"
        .ColumnName = "RELATED_SALES_TERRITORY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Related Sales Territory"
        .Description = "Related Sales Territory"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(pRelatedSalesTerritoryName)

      ' Level number is required, fixed after insert, and limited to 0 through 999.
      pRelatedSalesTerritoryGroupLevelNumber = New IntegerValuePropertyInfo
      With pRelatedSalesTerritoryGroupLevelNumber
        .Name = "RelatedSalesTerritoryGroupLevelNumber"
        .ColumnName = "RELATED_SALES_TERRITORY_GROUP_LEVEL_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Related Sales Territory Group Level No."
        .Description = "Related Sales Territory Group Level Number"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "SORT_ORDER"
      End With
      oSchema.Add(pRelatedSalesTerritoryGroupLevelNumber)

      ' ServerDateTime.Date is read once while the schema is built, so the default is the server's
      ' date at that moment with the time dropped, not the date at save.
      pBeginDate = New DateValuePropertyInfo
      With pBeginDate
        .Name = "BeginDate"
        .ColumnName = "BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Begin Date"
        .Description = "Begin Date"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      oSchema.Add(pBeginDate)

      ' End date has no IsRequired and no default, so it may stay empty.
      pEndDate = New DateValuePropertyInfo
      With pEndDate
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "End Date"
        .Description = "End Date"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      oSchema.Add(pEndDate)

      pComments = New StringValuePropertyInfo
      With pComments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "COMMENTS_MEDIUM"
      End With
      oSchema.Add(pComments)

      ' Audit fields: AddedBy is required and upper-cased to at most 20 characters.
      pAddedBy = New StringValuePropertyInfo
      With pAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(pAddedBy)

      pAddedOn = New DateValuePropertyInfo
      With pAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Unlike BeginDate, this default comes from the local clock via DateTime.Today, again
        ' fixed at schema build time.
        .DefaultValue = System.DateTime.Today.Date
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      oSchema.Add(pAddedOn)

      ' ChangedBy and ChangedOn carry no required flag, so a row that was never modified can leave
      ' them empty.
      pChangedBy = New StringValuePropertyInfo
      With pChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(pChangedBy)

      pChangedOn = New DateValuePropertyInfo
      With pChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      oSchema.Add(pChangedOn)

      ' Concurrency id is required and starts at 0, with the same range as the key column.
      pConcurrencyId = New LongValuePropertyInfo
      With pConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Normal
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Protected
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(pConcurrencyId)

      ' Stored as an AppCode enumerated value whose choices are restricted by the "Type" parameter
      ' RELATED_SALES_TERRITORY_GROUP; it is required and fixed after insert.
      pRelatedSalesTerritoryGroupCode = New CodePropertyInfo
      With pRelatedSalesTerritoryGroupCode
        .Name = "RelatedSalesTerritoryGroupCode"
        .ColumnName = "RELATED_SALES_TERRITORY_GROUP_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.EnumeratedType
        .Type = GetType(AppCode)
        .Caption = "Related Sales Territory Group"
        .Description = "Related Sales Territory Group Code"
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.Protected
        .Parameters.Add(New CodeParameter("Type", "RELATED_SALES_TERRITORY_GROUP", False))
      End With
      oSchema.Add(pRelatedSalesTerritoryGroupCode)

      ' Links each row to at most one sales territory (MinOccurs 0, MaxOccurs 1), found by
      ' matching organization, organization unit, and this row's RelatedSalesTerritory against the
      ' target's SalesTerritory.
      pRelatedSalesTerritoryInfo = New ListPropertyInfo
      With pRelatedSalesTerritoryInfo
        .Name = "RelatedSalesTerritoryInfo"
        .Type = GetType(ISalesForceAutomationSalesTerritory)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Related Sales Territory Info"
        .Description = ""
        .IsValueType = False
        ' Define the relationship between this collection and its related counterpart ...
        .Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesTerritories)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", _
                          "OrganizationId", _
                        True, _
                          ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", _
                          "OrganizationUnitId", _
                        True, _
                          ValuePropogationFlags.None))
        ' This pair makes the link go through the related territory rather than the row's own
        ' territory.
        .Relationship.Add(New RelationshipPair("RelatedSalesTerritory", _
                          "SalesTerritory", _
                        True, _
                          ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Protected
      End With
      oSchema.Add(pRelatedSalesTerritoryInfo)

      ' Same shape as the related link, but matched on the row's own SalesTerritory, so every row
      ' can reach both territories it joins.
      pSalesTerritoryInfo = New ListPropertyInfo
      With pSalesTerritoryInfo
        .Name = "SalesTerritoryInfo"
        .Type = GetType(ISalesForceAutomationSalesTerritory)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Sales Territory Info"
        .Description = ""
        .IsValueType = False
        ' Define the relationship between this collection and its related counterpart ...
        .Relationship.TargetCollectionInterface = GetType(ISalesForceAutomationSalesTerritories)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("OrganizationId", _
                          "OrganizationId", _
                        True, _
                          ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("OrganizationUnitId", _
                          "OrganizationUnitId", _
                        True, _
                          ValuePropogationFlags.None))
        .Relationship.Add(New RelationshipPair("SalesTerritory", _
                          "SalesTerritory", _
                        True, _
                          ValuePropogationFlags.None))
        .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
        .AccessModifier = AccessModifiers.Protected
      End With
      oSchema.Add(pSalesTerritoryInfo)

      ' Nothing is registered until this add; a property built above but not added to oSchema
      ' stays out of the mapping.
      Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Shared so it works without an instance: it resolves the concrete item type and prefers that
    ''' type's own public static PropertyDescriptors method, found on base classes too through
    ''' FlattenHierarchy.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim aType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesTerritoryHierarchy))
      Dim info As System.Reflection.MethodInfo = aType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static _
                                                                 Or System.Reflection.BindingFlags.Public _
                                                                 Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' Without such a method, the standard TypeDescriptor reflection over the concrete type
      ' supplies the descriptors.
      If info Is Nothing Then
        Return TypeDescriptor.GetProperties(aType)
      Else
        ' The target is Nothing because the method is static, and no arguments are passed; if its
        ' result is not a PropertyDescriptorCollection, CType throws InvalidCastException.
        Return CType(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
