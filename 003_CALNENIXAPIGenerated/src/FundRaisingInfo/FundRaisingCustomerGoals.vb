' Defines the typed collection for fundraising customer goal records. It layers interface-typed
' wrappers over BusinessObjectCollection and describes the backing FND_CUSTOMER_GOAL table through
' a schema. InitializeClass records the list and item interfaces and resolves their concrete
' types. InitializeSchema then reads the list interface name, so it depends on that earlier setup.
' Fill(id) narrows the shared Filter to one key and then calls the base Fill, while Add, AddNew,
' CreateNew and Remove pass through to base members. The schema lists each column with its
' constraints, plus three optional lookups to appeal, fund and campaign records keyed by
' organization, unit and code.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' Fundraising Customer Goal collection
''' This class implements a collection
''' </summary>
<Serializable()> _
<Description("A collection of Fundraising Customer Goal objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class FundRaisingCustomerGoals
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals

#Region "Constructors"

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes the organization and unit identifiers straight to the base constructor; this class
  ''' keeps no copy of either.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Hands a name and an owning business object to the base constructor; nothing else is set up
  ''' here.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Serialization constructor with the SerializationInfo/StreamingContext signature the runtime
  ''' calls when deserializing; restoring state is left entirely to the base.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region 'Constructors

#Region "Initialize Class"

  ''' <summary>
  ''' Fills in the type metadata the base collection works from. Order matters: _ListType and
  ''' _ItemType are resolved from the interfaces assigned just before them, so moving a lookup above
  ''' its interface line would pass Nothing to GetAPITypeForInterface.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Keeps any name already assigned; only an empty name gets the default, so a collection
    ' already named "Goals" stays "Goals".
    If Me.Name.Length = 0 Then Me.Name = "FundRaisingCustomerGoals"
    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
    Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals)
    ' The concrete API type is looked up through App rather than named here, so whatever type the
    ' application maps to the interface is the one stored.
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal)
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

#End Region

#Region "Fill Methods"

  ''' <summary>
  ''' Index-checked accessor: an in-range index returns the item through the default indexer, and
  ''' anything else gives Nothing instead of an exception. With three goals, indexes 0 to 2 return
  ''' items while -1 or 3 return Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals.Item
    Get
      If nIndex >= 0 And nIndex < Me.Items.Count Then Return Me(nIndex)
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Loads goals by one identifier. The Filter is reset first so conditions left from an earlier
  ''' fill do not narrow this one; the parameterless Fill then runs with only this key.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerGoalId As Long)
    Filter.Reset()
    ' The key is passed as text: for an id of 42 the filter pair is FundRaisingCustomerGoalId =
    ' "42".
    Filter.Add("FundRaisingCustomerGoalId", CStr(FundRaisingCustomerGoalId))
    Fill()
  End Sub

#End Region

#Region "Add/Remove Methods"

  ''' <summary>
  ''' Computes the position as Count - 1 after the base add, which is the last slot. Adding to an
  ''' empty collection returns 0, and adding to one holding four goals returns 4.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals.Add
    MyBase.Add(Item)
    Return Count - 1
  End Function

  Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals.AddNew
    ' Delegates to the base AddNew; its result is converted to the goal interface on return.
    Return MyBase.AddNew
  End Function

  ''' <summary>
  ''' Builds an item through BaseCreateNew and marks it as new; nothing in this method adds it to
  ''' the list, which is what separates it from AddNew here.
  ''' </summary>
  Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals.CreateNew
    Dim newObject As IBusinessObject = MyBase.BaseCreateNew
    newObject.IsNewObjectFlag = True
    ' Returning the IBusinessObject as the goal interface is a runtime conversion, and it throws
    ' InvalidCastException if the created type does not implement that interface.
    Return newObject
  End Function

  ''' <summary>
  ''' Removal is left entirely to the base Remove.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region "Initialize Schema"

  ''' <summary>
  ''' Builds one Schema describing the table and every property, then registers it in Schemas at the
  ''' end; properties are added in declaration order. It reads _ListInterface, so InitializeClass
  ''' must already have run, or FullName would hit a null reference.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim mySchema As ISchema
    Dim prop As PropertyInfo ' Generic property pointer

    mySchema = New Schema

    ' The schema is named after the list interface's full name, not after the table.
    mySchema.Name = Me._ListInterface.FullName
    mySchema.ItemCaption = "Fundraising Customer Goal"
    mySchema.TableName = "FND_CUSTOMER_GOAL"
    mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' Primary key at KeyPosition 1 with auto-numbering, read-only once the row exists. Its range
    ' is twelve nines either way, ±999,999,999,999.
    prop = New LongValuePropertyInfo
    With DirectCast(prop, LongValuePropertyInfo)
      .Name = "FundRaisingCustomerGoalId"
      .ColumnName = "FND_CUSTOMER_GOAL_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Fundraising Customer Goal Id"
      .Description = "This value property displays the fundraising prospect's goal ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "NUMERIC_ID"
    End With
    mySchema.Add(prop)

    ' Organization and unit codes share the same rules: required, at most 8 characters,
    ' uppercased, TypeRef ORG. They are also the first two key pairs of every lookup property at
    ' the end.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Id"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "ORG"
    End With
    mySchema.Add(prop)

    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the organization unit ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "ORG"
    End With
    mySchema.Add(prop)

    ' Customer identifier whose length cap is read from ApplicationRuntimeParameters when the
    ' schema is built; the number is copied into MaxLength at that moment. It cannot change on
    ' update.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Master Customer Id"
      .Description = "This value property displays the master customer ID of the prospect."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      ' Left padding with '0' puts filler characters before the value, so "123" widened to eight
      ' characters reads "00000123"; no prefix is added.
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "CUSTOMER_ID"
    End With
    mySchema.Add(prop)

    ' Sub customer number defaults to 0 and must stay within -999 to 999; like the master customer
    ' ID, it cannot change on update.
    prop = New IntegerValuePropertyInfo
    With DirectCast(prop, IntegerValuePropertyInfo)
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Sub Customer Id"
      .Description = "This value property displays the sub customer ID of the fundraising customer."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = 0
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "SUB_SEQUENCE"
    End With
    mySchema.Add(prop)

    ' Required begin date defaulting to the date part of App.ServerDateTime. That value is taken
    ' once, when the schema is built, not each time a record is created.
    prop = New DateValuePropertyInfo
    With DirectCast(prop, DateValuePropertyInfo)
      .Name = "BeginDate"
      .ColumnName = "BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Begin Date"
      .Description = "This value property displays the begin date."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "datetime"
    End With
    mySchema.Add(prop)

    ' Goal period: the begin date also defaults to the server date but, unlike BeginDate, is
    ' optional; the end date at the next property has no default and is optional too.
    prop = New DateValuePropertyInfo
    With DirectCast(prop, DateValuePropertyInfo)
      .Name = "GoalBeginDate"
      .ColumnName = "GOAL_BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Goal Begin Date"
      .Description = "This value property displasy the goal's begin date."
      .IsValueType = True
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "datetime"
    End With
    mySchema.Add(prop)

    prop = New DateValuePropertyInfo
    With DirectCast(prop, DateValuePropertyInfo)
      .Name = "GoalEndDate"
      .ColumnName = "GOAL_END_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Goal End Date"
      .Description = "This value property displasy the goal's end date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "datetime"
    End With
    mySchema.Add(prop)

    ' Active flag starts as True for new records.
    prop = New BooleanValuePropertyInfo
    With DirectCast(prop, BooleanValuePropertyInfo)
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Active Flag"
      .Description = "This value property allows for the setting of the Active flag."
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "YES_NO"
    End With
    mySchema.Add(prop)

    ' Required string whose MinLength and MaxLength are both 4, so only four-character values fit;
    ' a two-character value falls under the minimum.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "FiscalYear"
      .ColumnName = "FISCAL_YEAR"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Fiscal Year"
      .Description = "This value property displays the fiscal year associated wtih the fundraising goal."
      .IsValueType = True
      .IsRequired = True
      .MinLength = 4
      .MaxLength = 4
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "varchar"
    End With
    mySchema.Add(prop)

    ' Fund, appeal and campaign codes are optional, uppercased and capped at 24 characters. Each
    ' one supplies the third key pair of its matching lookup property further down.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "Fund"
      .ColumnName = "FUND"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Fund"
      .Description = "This value property displays the fund."
      .IsValueType = True
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "FUND_CODE"
    End With
    mySchema.Add(prop)

    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "Appeal"
      .ColumnName = "APPEAL"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Appeal"
      .Description = "This value property displays the appeal."
      .IsValueType = True
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "APPEAL_CODE"
    End With
    mySchema.Add(prop)

    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "Campaign"
      .ColumnName = "CAMPAIGN"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Campaign"
      .Description = "This value property displays the campaign."
      .IsValueType = True
      .MaxLength = 24
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "CAMPAIGN_CODE"
    End With
    mySchema.Add(prop)

    ' Required amount defaulting to 0 and bounded by 0 and 9999999999999.99, that is 13 integer
    ' digits and 2 decimals; any negative value lies outside the range.
    prop = New DecimalValuePropertyInfo
    With DirectCast(prop, DecimalValuePropertyInfo)
      .Name = "GoalAmount"
      .ColumnName = "GOAL_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Goal Amount"
      .Description = "This value property displays the goal amount."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = 0D
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "AMOUNT"
    End With
    mySchema.Add(prop)

    ' Free-text comments up to 2000 characters; unlike the code columns, no capitalization rule is
    ' set.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Comments"
      .Description = "This value property displays any additional comments."
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "COMMENTS_LONG"
    End With
    mySchema.Add(prop)

    ' Same range and default as GoalAmount, but read-only on both insert and update, so callers
    ' cannot set it through this object.
    prop = New DecimalValuePropertyInfo
    With DirectCast(prop, DecimalValuePropertyInfo)
      .Name = "ActualDonationAmount"
      .ColumnName = "ACTUAL_DONATION_AMOUNT"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Actual Donation Amount"
      .Description = "This value property displays the actual amount donated."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnInsert = True
      .IsReadOnly.OnUpdate = True
      .DefaultValue = 0
      .MinValue = 0D
      .MaxValue = 9999999999999.99D
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "AMOUNT"
    End With
    mySchema.Add(prop)

    ' Audit columns: AddedBy is required and ChangedBy is optional, both up to 20 uppercased
    ' characters. The property names differ from the ADDOPER and MODOPER column names they map to.
    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "USER_ID"
    End With
    mySchema.Add(prop)

    prop = New DateValuePropertyInfo
    With DirectCast(prop, DateValuePropertyInfo)
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "This value property displays the date the record was created."
      .IsValueType = True
      .IsRequired = True
      ' Default comes from Date.Today, the local clock, whereas BeginDate uses App.ServerDateTime;
      ' both are captured when the schema is built.
      .DefaultValue = Date.Today.Date
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "datetime"
    End With
    mySchema.Add(prop)

    prop = New StringValuePropertyInfo
    With DirectCast(prop, StringValuePropertyInfo)
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "USER_ID"
    End With
    mySchema.Add(prop)

    ' Modification date has no default and is optional, unlike AddedOn.
    prop = New DateValuePropertyInfo
    With DirectCast(prop, DateValuePropertyInfo)
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "datetime"
    End With
    mySchema.Add(prop)

    ' Required number starting at 0, with the same twelve-nine range as the primary key.
    prop = New LongValuePropertyInfo
    With DirectCast(prop, LongValuePropertyInfo)
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.PublicFull
      .TypeRef = "CONCURRENCY_ID"
    End With
    mySchema.Add(prop)

    ' Code property typed as AppCode rather than a plain value. Its two CodeParameter entries
    ' carry Subsystem FND and Type PRODUCT_TYPE, each built with False as the third argument.
    prop = New CodePropertyInfo
    With DirectCast(prop, CodePropertyInfo)
      .Name = "ExpectedDonationTypeCode"
      .ColumnName = "EXPECTED_DONATION_TYPE_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeProperty
      .Type = GetType(AppCode)
      .Caption = "Expected Donation Type"
      .Description = "This code property displays the Expected Donation Type code."
      .AccessModifier = AccessModifiers.PublicFull
      .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
    End With
    mySchema.Add(prop)

    ' Lookup to at most one appeal (MinOccurs 0, MaxOccurs 1). All three pairs map same-named
    ' properties, so a goal in organization A, unit B with Appeal X pairs with the appeal holding
    ' those same three values; every pair uses ValuePropogationFlags.None.
    prop = New ListPropertyInfo
    With DirectCast(prop, ListPropertyInfo)
      .Name = "AppealInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
      .PropertyType = PropertyTypeEnum.SingleReferenceProperty
      .Caption = "Appeal Information"
      .Description = "This list property displays information about the appeal object "
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
      .AccessModifier = AccessModifiers.PublicFull
    End With
    mySchema.Add(prop)

    ' Fund lookup built the same way, with Fund as the third key pair and the fund collection as
    ' target.
    prop = New ListPropertyInfo
    With DirectCast(prop, ListPropertyInfo)
      .Name = "FundInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
      .PropertyType = PropertyTypeEnum.SingleReferenceProperty
      .Caption = "Fund Information"
      .Description = "This list property displays information about the fund object"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
      .AccessModifier = AccessModifiers.PublicFull
    End With
    mySchema.Add(prop)

    ' Campaign lookup following the same pattern, keyed on Campaign against the campaign
    ' collection.
    prop = New ListPropertyInfo
    With DirectCast(prop, ListPropertyInfo)
      .Name = "CampaignInfo"
      .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
      .PropertyType = PropertyTypeEnum.SingleReferenceProperty
      .Caption = "Campaign Information"
      .Description = "This list property displays information about the campaign."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
      .Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.None))
      .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
      .AccessModifier = AccessModifiers.PublicFull
    End With
    mySchema.Add(prop)

    ' Registration happens only after all properties are added, so the schema is complete when it
    ' joins Schemas.
    Schemas.Add(mySchema)
  End Sub

  ''' <summary>
  ''' Get translated PropertyDescriptors from the actual type used in APIs for our interface
  ''' </summary>
  ''' <returns>PropertyDescriptorCollection</returns>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Resolves the concrete item type, then looks for a public static PropertyDescriptors method
    ' on it; FlattenHierarchy lets a public static declared on a base class be found as well.
    Dim ttype As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoal))
    Dim mi As Reflection.MethodInfo = ttype.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    ' Without such a method, the standard TypeDescriptor properties of the concrete type are
    ' returned. Otherwise the method is invoked with no target instance and no arguments, and its
    ' result is returned.
    If mi Is Nothing Then
      Return TypeDescriptor.GetProperties(ttype)
    Else
      Return mi.Invoke(Nothing, Nothing)
    End If
  End Function

#End Region

End Class
End Namespace
