' Holds a strongly typed list of fund raising event budget template detail objects on top of
' BusinessObjectCollection. InitializeClass sets the default name and namespace, and resolves the
' concrete list and item types from their interfaces at run time. InitializeSchema describes the
' table's columns, key, audit fields and a link to event accounts, then registers that schema.
' InitializeSchema reads _ListInterface, so it depends on InitializeClass having run first. The
' typed Item, Add, AddNew, CreateNew and Remove members cast to and from the base IBusinessObject
' members, and Fill(Long) narrows a load to one detail id.
Option Compare Binary
Option Explicit On
Option Strict On
Option Infer Off

Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core.ValidationHelpers
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Reflection

Namespace FundRaisingInfo
<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<Description("A collection of Fund Raising Event Budget Template Detail objects")> _
Public Class FundRaisingEventBudgetTemplateDetails
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails

  ''' <summary>
  ''' The parameterless constructor adds nothing of its own; only the base default constructor runs.
  ''' </summary>
  Public Sub New()
	End Sub

  ''' <summary>
  ''' Passes the organization and organization unit ids straight to the base collection.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Lets a caller give the collection its own name and a parent business object, and
  ''' InitializeClass keeps that name.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Serialization constructor, so the base class can rebuild its state when a serialized
  ''' collection is read back.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced with the default, so a name already given, for example
        ' through the Name/ParentObject constructor, survives.
        If Me.Name.Length = 0 Then
            Name = "FundRaisingEventBudgetTemplateDetails"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails)
        ' The concrete list type is looked up from the interface through the application rather
        ' than named directly, and the item type is found the same way below.
        _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail)
        _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.Item
        Get
            ' An index outside 0 to Count - 1 returns Nothing instead of raising an error. With
            ' three items, both -1 and 3 give Nothing.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows matching one detail id.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventBudgetTemplateDetailId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.Fill
        ' Reset clears any earlier criteria, so the id below is the only filter. Without it, older
        ' conditions would still narrow the load.
        Filter.Reset()
        ' The id is passed as text, so 42 becomes "42".
        Filter.Add("FundRaisingEventBudgetTemplateDetailId", CStr(FundRaisingEventBudgetTemplateDetailId))
        ' Calls the parameterless base Fill, which loads using the filter built above.
        Fill()
    End Sub

    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.Add
        'for strong-typing
        MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        ' Returns Count - 1, the position of the last item after the add. Adding to an empty
        ' collection returns 0.
        Return Me.Count - 1
    End Function

    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.AddNew
        ' strongly typed AddNew method.
        Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail)
    End Function

    ''' <summary>
    ''' Builds the object through BaseCreateNew rather than MyBase.AddNew.
    ''' </summary>
    Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.CreateNew
        ' strongly typed CreateNew method.
        Dim x As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' Marks the object as new before handing it out.
        x.IsNewObjectFlag = True
        Return CType(x, CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail)
    End Function

    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetails.Remove
        'for strong-typing
        MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds one schema for the table. Each property info maps a property name to a column and
    ''' sets its type, caption, limits, access level and type reference.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim s As CALNENIX.API.Core.ISchema
        Dim a As CALNENIX.API.Core.StringValuePropertyInfo
        Dim dpi As DateValuePropertyInfo
        Dim ds As StringValuePropertyInfo
        Dim ld As LongValuePropertyInfo
        Dim lpi As ListPropertyInfo
        s = New CALNENIX.API.Core.Schema()

        ' The schema is named after the list interface's full name, which InitializeClass must
        ' have set.
        s.Name = Me._ListInterface.FullName
        s.ItemCaption = "Fund Raising Event Budget Template Detail"
        s.TableName = "FND_EVENT_BUDGET_TEMPLATE_DETAIL"
        s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Parent template id. It is required, and its range is 0 to 999999999999.
        ld = New LongValuePropertyInfo()
        With ld
            .Name = "FundRaisingEventBudgetTemplateId"
            .ColumnName = "FND_EVENT_BUDGET_TEMPLATE_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Event Budget Templete Id"
            .Description = "Event Budget Templete Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = CType(0, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "BIGINT"
        End With
        s.Add(ld)
        ' Organization id. It is required, at most 8 characters, with an uppercase capitalization
        ' rule.
        ds = New StringValuePropertyInfo()
        With ds
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "ORG"
        End With
        s.Add(ds)
        ' Organization unit id follows the same rules as the organization id: required, 8
        ' characters, uppercase.
        ds = New CALNENIX.API.Core.StringValuePropertyInfo()
        With ds
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "ORG"
        End With
        s.Add(ds)

        ' The description has no IsRequired setting, so it may be left empty. It is limited to 255
        ' characters.
        ds = New StringValuePropertyInfo()
        With ds
            .Name = "DetailDescription"
            .ColumnName = "BUDGET_DETAIL_DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Detail Description"
            .Description = "Detail Description"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "LONG_DESCRIPTION"
        End With
        s.Add(ds)

        Dim bp As CALNENIX.API.Core.BooleanValuePropertyInfo
        bp = New CALNENIX.API.Core.BooleanValuePropertyInfo()

        ' The required-item flag defaults to False when no value is given.
        With bp
            .Name = "RequiredItemFlag"
            .ColumnName = "REQUIRED_ITEM_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Required"
            .Description = "Required"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "YES_NO"
        End With

        s.Add(bp)

        ' AddedBy is required, up to 20 characters, uppercase, and typed as a user id.
        a = New CALNENIX.API.Core.StringValuePropertyInfo()
        With a
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "USER_ID"
        End With
        s.Add(a)

        dpi = New DateValuePropertyInfo()
        With dpi
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today is read when this schema is built, so the default is the date on
            ' which InitializeSchema ran, not necessarily the date a record is created.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "datetime"
        End With
        s.Add(dpi)

        ' ChangedBy and ChangedOn below have no IsRequired setting, unlike AddedBy and AddedOn.
        ds = New StringValuePropertyInfo()
        With ds
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "USER_ID"
        End With
        s.Add(ds)

        dpi = New DateValuePropertyInfo()
        With dpi
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "datetime"
        End With
        s.Add(dpi)

        ' Concurrency id. It is required and uses the same 0 to 999999999999 range as the other
        ' ids.
        ld = New LongValuePropertyInfo()
        With ld
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = CType(0, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "CONCURRENCY_ID"
        End With
        s.Add(ld)


        ' Account number is optional and limited to 32 characters. It is also the source side of
        ' the event account relationship below.
        a = New CALNENIX.API.Core.StringValuePropertyInfo()
        With a
            .Name = "Account"
            .ColumnName = "ACCOUNT"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Account"
            .Description = "Account"
            .IsValueType = True
            .MaxLength = 32
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "ACCOUNT_NO"
        End With
        s.Add(a)

        ' Company number is optional and limited to 5 characters.
        a = New CALNENIX.API.Core.StringValuePropertyInfo()
        With a
            .Name = "CompanyNumber"
            .ColumnName = "COMPANY_NUMBER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Company"
            .Description = "Company"
            .IsValueType = True
            .MaxLength = 5
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "COMPANY_NUMBER"
        End With
        s.Add(a)


        ' Primary key, at KeyPosition 1. It is auto numbered with the number generated up front,
        ' and read only on update, so a saved row keeps its id.
        ld = New LongValuePropertyInfo()
        With ld
            .Name = "FundRaisingEventBudgetTemplateDetailId"
            .ColumnName = "FND_EVENT_BUDGET_TEMPLATE_DETAIL_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Event Budget Templete Detail Id"
            .Description = "Event Budget Templete Detail Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = CType(0, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = AccessModifiers.ProtectedFriend
            .TypeRef = "BIGINT"
        End With
        s.Add(ld)


        ' A collection reference to event accounts, with no column of its own. MinOccurs 0 and
        ' MaxOccurs 1 allow at most one linked account, joined as an aggregation.
        lpi = New ListPropertyInfo()
        With lpi
            .Name = "EventAccountInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts)
            .PropertyType = PropertyTypeEnum.CollectionReference
            .Caption = "Event Account"
            .Description = "Event Account"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Pairs this item's Account with the target's BudgetAccount. The boolean and the
            ' propagation flag value 4 are passed to RelationshipPair unchanged.
            .Relationship.Add(New RelationshipPair("Account", "BudgetAccount", True, CType(4, ValuePropogationFlags)))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.ProtectedFriend
        End With
        s.Add(lpi)

        ' BudgetAccountName is declared with no ColumnName and no TypeRef, unlike the table-backed
        ' properties above.
        ds = New StringValuePropertyInfo()
        With ds
            .Name = "BudgetAccountName"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Normal
            .Caption = "Budget Account Name"
            .Description = "Budget Account Name"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ProtectedFriend
        End With
        s.Add(ds)

        ' The schema is added to Schemas only after all of its properties are in place.
        Schemas.Add(s)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type, resolved from its interface the
    ''' same way as in InitializeClass.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim x As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail))
        ' Looks for a public static PropertyDescriptors method, and FlattenHierarchy also finds
        ' one inherited from a base class.
        Dim m As MethodInfo = x.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' When the item type has no such method, the standard TypeDescriptor properties of
            ' that type are used instead.
            Return TypeDescriptor.GetProperties(x)
        End If
        ' The method is static, so it is invoked with no target and no arguments, and its result
        ' is cast to a descriptor collection.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

End Class

End Namespace
