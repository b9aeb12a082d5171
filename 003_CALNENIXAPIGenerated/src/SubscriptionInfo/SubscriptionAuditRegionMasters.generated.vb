' Holds a list of audit region master objects whose setup comes from overrides that the base
' collection calls. InitializeClass gives the list a default name and resolves the concrete list
' and item types from their interfaces through App. InitializeSchema describes the
' SUB_AUDIT_REGION_MASTER view: its columns, the two-part key and the owning Details list.
' Fill(agency, region) swaps the base filter for those two key values and then loads. The
' remaining members wrap base calls with typed casts, and the shared PropertyDescriptors is handed
' off to the item type.
Imports System

Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of Subscription Audit Region Master objects")> _
  <System.ComponentModel.ListBindable(True)> _
  <Serializable()> Public Class SubscriptionAuditRegionMasters
    Inherits BusinessObjectCollection
    Implements ISubscriptionAuditRegionMasters

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Protected "

    Protected Overrides Sub InitializeClass()
      '' If the Name is not previously set, use an appropriate default
      If Me.Name.Length = 0 Then Me.Name = "SubscriptionAuditRegionMasters"
      CALNENIXNamespace = 25
      _ListInterface = GetType(ISubscriptionAuditRegionMasters)
      ' Both concrete types come from App instead of being named here, so the list and item
      ' classes actually created are whatever App maps the interfaces to.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISubscriptionAuditRegionMaster)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Public "

    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISubscriptionAuditRegionMaster Implements ISubscriptionAuditRegionMasters.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing: with 3 items, both -1 and 3
        ' give Nothing. The non-short-circuit And is harmless because both tests are plain
        ' comparisons.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), ISubscriptionAuditRegionMaster)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal AuditAgencyCode As String, ByVal AuditRegionCode As String) Implements ISubscriptionAuditRegionMasters.Fill
      ' Reset clears any earlier conditions, so only these two key filters reach the parameterless
      ' Fill that loads the data.
      Filter.Reset()
      Filter.Add("AuditAgencyCode", AuditAgencyCode)
      Filter.Add("AuditRegionCode", AuditRegionCode)
      Fill()
    End Sub

    Public Function Add(ByVal Item As ISubscriptionAuditRegionMaster) As Integer Implements ISubscriptionAuditRegionMasters.Add
      MyBase.Add(Item)
      ' Returns Count - 1, the last position. After adding to a list of 4, Count is 5 and 4 is
      ' returned, which matches Item's index only when the base Add appends.
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As ISubscriptionAuditRegionMaster Implements ISubscriptionAuditRegionMasters.AddNew
      Return DirectCast(MyBase.AddNew, ISubscriptionAuditRegionMaster)
    End Function

    Public Shadows Function CreateNew() As ISubscriptionAuditRegionMaster Implements ISubscriptionAuditRegionMasters.CreateNew
      ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag explicitly
      ' before the typed cast.
      Dim bo As IBusinessObject = MyBase.BaseCreateNew()
      bo.IsNewObjectFlag = True
      Return DirectCast(bo, ISubscriptionAuditRegionMaster)
    End Function

    Public Shadows Sub Remove(ByVal Item As ISubscriptionAuditRegionMaster) Implements ISubscriptionAuditRegionMasters.Remove
      MyBase.Remove(Item)
    End Sub

    Public Overridable Function CreateAuditRegionMaster(AgencyCode As String, RegionCode As String, Description As String, RegionBreakCode As String) As ISubscriptionAuditRegionMaster Implements ISubscriptionAuditRegionMasters.CreateAuditRegionMaster
      ' Always throws; this Overridable method has a result only in a derived class that overrides
      ' it.
      Throw New NotImplementedException(" CreateAuditRegionMaster is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
#End Region

#Region " Friend "

    ''' <summary>
    ''' Builds a single schema. oPropertyInfo is reused for each column, so each property must be
    ''' passed to s.Add before the variable is reassigned, or the earlier one is lost.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oPropertyInfo As Core.PropertyInfo
      Dim oCodePropertyInfo As Core.CodePropertyInfo

      Dim s As Core.ISchema = New Core.Schema

      s.Name = _ListInterface.FullName
      s.ItemCaption = "Subscription Audit Region Master"
      s.TableName = "SUB_AUDIT_REGION_MASTER"
      ' The schema reads from a database view rather than a table.
      s.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

      ' One required character: MaxLength 1, an upper-case rule, and a pattern that allows a
      ' single letter or digit.
      oPropertyInfo = New Core.StringValuePropertyInfo With {
        .Name = "AuditRegionBreakCode",
        .ColumnName = "AUDIT_REGION_BREAK_CODE",
        .Type = GetType(String),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Audit Region Break",
        .Description = "This value property displays the audit region break code.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 1,
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase,
        .ValidationExpression = "[A-Z0-9]",
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "char"}

      s.Add(oPropertyInfo)
      oPropertyInfo = New Core.StringValuePropertyInfo With {
        .Name = "Description",
        .ColumnName = "DESCR",
        .Type = GetType(String),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Description",
        .Description = "This value property displays the description.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 50,
        .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "MEDIUM_DESCRIPTION"}

      s.Add(oPropertyInfo)
      ' Required, limited to the range -999 through 999.
      oPropertyInfo = New Core.IntegerValuePropertyInfo With {
        .Name = "SortOrder",
        .ColumnName = "SORT_ORDER",
        .Type = GetType(Integer),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Sort Order",
        .Description = "This value property displays the sort order.",
        .IsValueType = True,
        .IsRequired = True,
        .MinValue = -999,
        .MaxValue = 999,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "SORT_ORDER"}

      s.Add(oPropertyInfo)
      oPropertyInfo = New Core.StringValuePropertyInfo With {
        .Name = "AddedBy",
        .ColumnName = "ADDOPER",
        .Type = GetType(String),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Added by",
        .Description = "This value property displays the name of the person who added the record.",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 20,
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "USER_ID"}

      s.Add(oPropertyInfo)
      oPropertyInfo = New Core.DateValuePropertyInfo With {
        .Name = "AddedOn",
        .ColumnName = "ADDDATE",
        .Type = GetType(Date),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Added on",
        .Description = "This value property displays the date the record was added.",
        .IsValueType = True,
        .IsRequired = True,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "datetime"}

      s.Add(oPropertyInfo)
      ' Unlike AddedBy and AddedOn, the two Changed properties are not marked IsRequired.
      oPropertyInfo = New Core.StringValuePropertyInfo With {
        .Name = "ChangedBy",
        .ColumnName = "MODOPER",
        .Type = GetType(String),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Modified by",
        .Description = "This value property displays the name of the person who last modified the record.",
        .IsValueType = True,
        .MaxLength = 20,
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "USER_ID"}

      s.Add(oPropertyInfo)
      oPropertyInfo = New Core.DateValuePropertyInfo With {
        .Name = "ChangedOn",
        .ColumnName = "MODDATE",
        .Type = GetType(Date),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Modified on",
        .Description = "This value property displays the date the record was last modified.",
        .IsValueType = True,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "datetime"}

      s.Add(oPropertyInfo)
      ' Defaults to 0 and is limited to twelve digits either way, from -999999999999 through
      ' 999999999999.
      oPropertyInfo = New Core.LongValuePropertyInfo With {
        .Name = "ConcurrencyId",
        .ColumnName = "CONCURRENCY_ID",
        .Type = GetType(Long),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Concurrency ID",
        .Description = "This value property displays the concurrency ID.",
        .IsValueType = True,
        .IsRequired = True,
        .DefaultValue = 0,
        .MinValue = -999999999999,
        .MaxValue = 999999999999,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "CONCURRENCY_ID"}

      s.Add(oPropertyInfo)
      ' Second part of the key. Together with AuditAgencyCode at position 1, it forms the pair
      ' that Fill filters on and that Details inherits.
      oPropertyInfo = New Core.StringValuePropertyInfo With {
        .Name = "AuditRegionCode",
        .ColumnName = "AUDIT_REGION_CODE",
        .Type = GetType(String),
        .PropertyType = Enumerations.PropertyTypeEnum.Value,
        .Caption = "Audit Region",
        .Description = "This value property displays the audit region code.",
        .IsValueType = True,
        .IsRequired = True,
        .KeyPosition = 2,
        .MaxLength = 24,
        .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase,
      .AccessModifier = Enumerations.AccessModifiers.None,
      .TypeRef = "CODE_CODE"}
      ' Read-only on update, so the key value is set when a record is added and not changed
      ' afterwards.
      oPropertyInfo.IsReadOnly.OnUpdate = True

      s.Add(oPropertyInfo)
      oCodePropertyInfo = New Core.CodePropertyInfo With {
        .Name = "AuditAgencyCode",
        .ColumnName = "AUDIT_AGENCY_CODE",
        .IsValueType = True,
        .PropertyType = Enumerations.PropertyTypeEnum.Code,
        .Type = GetType(Core.AppCode),
        .Caption = "Audit Agency",
        .Description = "This code property displays the Audit Agency code.",
        .KeyPosition = 1,
        .IsRequired = True,
      .AccessModifier = Enumerations.AccessModifiers.None}
      ' The first key part is locked on update in the same way.
      oCodePropertyInfo.IsReadOnly.OnUpdate = True

      ' These parameters pick the code list for AuditAgencyCode: subsystem SUB, type AUDIT_AGENCY.
      With oCodePropertyInfo.Parameters
        .Add(New Core.CodeParameter("Subsystem", "SUB", False))
        .Add(New Core.CodeParameter("Type", "AUDIT_AGENCY", False))
      End With

      s.Add(oCodePropertyInfo)
      ' Details is a list of audit region details that this master owns.
      oPropertyInfo = New Core.ListPropertyInfo With {
        .Name = "Details",
        .Type = GetType(ISubscriptionAuditRegionDetails),
        .PropertyType = Enumerations.PropertyTypeEnum.List,
        .Caption = "",
        .Description = "This list property displays the details.",
        .IsValueType = False}

      With DirectCast(oPropertyInfo, Core.ListPropertyInfo)
        .Relationship.TargetCollectionInterface = GetType(ISubscriptionAuditRegionDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Each pair maps a master property to the same-named detail property, linking details to
        ' their master through both key parts.
        .Relationship.Add(New Core.RelationshipPair("AuditAgencyCode", "AuditAgencyCode", True, Enumerations.ValuePropogationFlags.AllowNull))
        .Relationship.Add(New Core.RelationshipPair("AuditRegionCode", "AuditRegionCode", True, Enumerations.ValuePropogationFlags.AllowNull))
        .Relationship.RelationshipType = RelationshipTypeEnum.Owning
        .AccessModifier = Enumerations.AccessModifiers.None
      End With

      s.Add(oPropertyInfo)
      ' The schema is added to Schemas only after all properties have been added.
      Me.Schemas.Add(s)
    End Sub
#End Region


#Region " Public Static "

    ''' <summary>
    ''' Hands off to the item type's own shared PropertyDescriptors when it has one, so a binding to
    ''' the list gets the item's ordered, bindable-only descriptors.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim ot As Type
      Dim mi As System.Reflection.MethodInfo

      ot = App.GetAPITypeForInterface(GetType(ISubscriptionAuditRegionMaster))
      ' FlattenHierarchy lets the search also find a public shared PropertyDescriptors declared on
      ' a base class of the item type.
      mi = ot.GetMethod("PropertyDescriptors", _
        Reflection.BindingFlags.Static Or _
        Reflection.BindingFlags.Public Or _
        Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' With no such method, the item type's plain TypeDescriptor properties are returned,
        ' unfiltered and in their default order.
        Return System.ComponentModel.TypeDescriptor.GetProperties(ot)
      Else
        ' Invoked with Nothing as the target because the method is shared, and with Nothing as the
        ' arguments because it takes none.
        Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
