' Holds a list of consent opt-in/opt-out records and defines the schema that maps record
' properties to columns of the APP_GDPR_MASTER_CONSENT_OPT_IN_OPT_OUT table. InitializeClass sets
' the collection name and resolves the list and item types from their interfaces through App.
' InitializeSchema then describes each property, covering the key, defaults, the code lookup and
' the child history relationship, and registers the result in Schemas. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap the base collection with casts to the item interface,
' and Fill narrows loading to one record id. PropertyDescriptors borrows the item class's ordering
' by reflection.
Imports CALNENIX.API.Core

Namespace ApplicationInfo
'''<summary>
'''A collection of Application Gdpr Master Consent Opt In Opt Out objects
'''</summary>
<Serializable(), System.ComponentModel.Description("A collection of Application Gdpr Master Consent Opt In Opt Out objects"), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class ApplicationGdprMasterConsentOptInOptOuts
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts

  ' Constructors
  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  ' Initialization of the class
  Protected Overrides Sub InitializeClass()
    ' Sets the default name only when Name is empty, so a name already assigned is kept.
    If Me.Name.Length = 0 Then Me.Name = "ApplicationGdprMasterConsentOptInOptOuts"
    CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
    _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOuts)
    ' The concrete list and item types come from App.GetAPITypeForInterface rather than from the
    ' class names in this file, and each depends on the interface field set just before it.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

  Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut
    Get
      ' Out-of-range indexes return Nothing instead of throwing: with three items, -1 and 3 both
      ' give Nothing, while 0 to 2 are cast to the item interface.
      If nIndex >= 0 And nIndex < Items.Count Then
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overridable Overloads Sub Fill(ByVal ApplicationGdprMasterConsentOptInOptOutId As Integer)
    ' Clears earlier criteria so the fill is limited to this one id; the id is passed as text, so
    ' 42 becomes "42".
    Filter.Reset()
    Filter.Add("ApplicationGdprMasterConsentOptInOptOutId", CStr(ApplicationGdprMasterConsentOptInOptOutId))
    ' The parameterless base Fill then loads using the filter just built, which is why the Reset
    ' comes first; otherwise older criteria would still apply.
    Fill()
  End Sub

  Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut) As Integer
    MyBase.Add(Item)
    ' Reports Count - 1, the last position, as the new item's index: adding to a collection of two
    ' returns 2.
    Return Count - 1
  End Function

  Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut
    Return DirectCast(MyBase.AddNew, CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)
  End Function

  Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut
    ' Unlike AddNew, which delegates fully to the base, this builds the object with BaseCreateNew
    ' and sets IsNewObjectFlag itself before the cast.
    Dim obj As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return DirectCast(obj, CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)
  End Function

  Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut)
    MyBase.Remove(Item)
  End Sub

  Protected Overrides Sub InitializeSchema()
    ' Name is taken from _ListInterface.FullName, so InitializeClass must already have set
    ' _ListInterface when this runs.
    Dim ClassSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
    With ClassSchema
      .Name = _ListInterface.FullName
      .ItemCaption = "Application Gdpr Master Consent Opt In Opt Out"
      ' Each property below that has a ColumnName maps to a column of this table.
      .TableName = "APP_GDPR_MASTER_CONSENT_OPT_IN_OPT_OUT"
      .DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
    End With

    Dim pi0 As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With pi0
      .Name = "ApplicationGdprMasterConsentOptInOptOutId"
      .ColumnName = "APP_GDPR_MASTER_CONSENT_OPT_IN_OPT_OUT_ID"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Application Gdpr Master Consent Opt In Opt Out Id"
      .Description = "Application Gdpr Master Consent Opt In Opt Out Id"
      .IsValueType = True
      ' Marks the key: KeyPosition 1, auto-numbered with the number generated upfront, and
      ' required.
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .KeyPosition = 1
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "NUMERIC_ID"
    End With
    ClassSchema.Add(pi0)

    Dim pi1 As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi1
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Master Customer Id"
      .Description = "Master Customer Id"
      .IsValueType = True
      .IsRequired = True
      ' The length comes from a runtime parameter rather than a constant, and the value is set up
      ' for left padding with the character 0 and an empty prefix.
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.Customer_ID
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "CUSTOMER_ID"
    End With
    ClassSchema.Add(pi1)

    Dim pi2 As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With pi2
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Sub Customer Id"
      .Description = "Sub Customer Id"
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "SUB_SEQUENCE"
    End With
    ClassSchema.Add(pi2)

    Dim pi3 As New CALNENIX.API.Core.BooleanValuePropertyInfo
    With pi3
      .Name = "OptInOptOutFlag"
      .ColumnName = "OPT_IN_OPT_OUT_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Opt In Opt Out"
      .Description = "Opt In Opt Out"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "YES_NO"
    End With
    ClassSchema.Add(pi3)

    Dim pi4 As New CALNENIX.API.Core.DateValuePropertyInfo
    With pi4
      .Name = "OptInDate"
      .ColumnName = "OPT_IN_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Opt In Date"
      .Description = "Opt In Date"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(pi4)

    Dim pi5 As New CALNENIX.API.Core.DateValuePropertyInfo
    With pi5
      .Name = "OptOutDate"
      .ColumnName = "OPT_OUT_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Opt Out Date"
      .Description = "Opt Out Date"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(pi5)

    Dim pi6 As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi6
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      ' The default is the literal text user_name, set as given; AddedBy is also required and
      ' limited to 20 characters.
      .DefaultValue = "user_name"
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Customer_ID
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "USER_ID"
    End With
    ClassSchema.Add(pi6)

    Dim pi7 As New CALNENIX.API.Core.DateValuePropertyInfo
    With pi7
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      ' Today.Date is evaluated when this schema is built, so the default is the date on which
      ' InitializeSchema ran.
      .DefaultValue = Today.Date
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(pi7)

    Dim pi8 As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi8
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Customer_ID
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "USER_ID"
    End With
    ClassSchema.Add(pi8)

    Dim pi9 As New CALNENIX.API.Core.DateValuePropertyInfo
    With pi9
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    ClassSchema.Add(pi9)

    Dim pi10 As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With pi10
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      ' Required, with 0 as its default value.
      .DefaultValue = 0
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "CONCURRENCY_ID"
    End With
    ClassSchema.Add(pi10)

    Dim pi11 As New CALNENIX.API.Core.CodePropertyInfo
    With pi11
      .Name = "DataCategory"
      .ColumnName = "DATA_CATEGORY"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      ' Stored as an AppCode code property, which the item class exposes as ICode through
      ' DataCategory.
      .Type = GetType(CALNENIX.API.Core.AppCode)
      .Caption = "Data Category"
      .Description = "Data Category"
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      ' Adds a Type parameter of GDPR_DATA_CATEGORY to the code lookup; the item's
      ' DataCategoryString looks values up in this code's list.
      .Parameters.Add(New Core.CodeParameter("Type", "GDPR_DATA_CATEGORY", False))
    End With
    ClassSchema.Add(pi11)

    Dim pi12 As New CALNENIX.API.Core.ListPropertyInfo
    With pi12
      .Name = "ConsentOptInOptOutHistories"
      ' Has no ColumnName because this property is a child collection rather than a column, which
      ' is also why IsValueType is False.
      .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories)
      .PropertyType = Enumerations.PropertyTypeEnum.Collection
      .Caption = ""
      .Description = ""
      .IsValueType = False
      With .Relationship
        .TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistories)
        .MinOccurs = 0
        .MaxOccurs = 0
        ' Links each history record to this one by the same-named id field on both sides, with
        ' values propagating from parent to child; the relationship is a composition.
        .Add(New RelationshipPair("ApplicationGdprMasterConsentOptInOptOutId", "ApplicationGdprMasterConsentOptInOptOutId", True, Enumerations.ValuePropogationFlags.ParentToChild))
        .RelationshipType = Enumerations.RelationshipTypeEnum.Composition
      End With
      .AccessModifier = Enumerations.AccessModifiers.Friend
    End With
    ClassSchema.Add(pi12)

    Dim pi13 As New CALNENIX.API.Core.StringValuePropertyInfo
    With pi13
      .Name = "HelpText"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Attribute
      .Caption = "Help Text"
      .Description = ""
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
    End With
    ' HelpText is registered without a ColumnName, unlike the attribute properties above.
    ClassSchema.Add(pi13)

    ' The schema is registered only after all fourteen property infos have been added to it.
    Me.Schemas.Add(ClassSchema)
  End Sub

  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterConsentOptInOptOut))
    ' Looks for a public shared PropertyDescriptors on the resolved item type, including one
    ' inherited through FlattenHierarchy; no Instance flag is given, so instance methods are not
    ' matched.
    Dim method As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
    If method Is Nothing Then
      ' Falls back to TypeDescriptor's full property set, without the custom order or Bindable
      ' filter, when the item type has no such method.
      Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Else
      ' Invoked with no target and no arguments because the method is shared; when the resolved
      ' type is the item class above, this returns its bindable properties in that class's fixed
      ' order.
      Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

End Class
End Namespace
