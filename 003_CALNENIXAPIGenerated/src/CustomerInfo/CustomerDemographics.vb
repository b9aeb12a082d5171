' Holds a typed, bindable collection of customer demographic records on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the list and item
' interfaces to concrete types through App. InitializeSchema then describes each property and the
' CUS_DEMOGRAPHIC column it maps to, and registers that schema in Schemas. InitializeSchema names
' the schema from _ListInterface, which is set only in InitializeClass, so it relies on
' InitializeClass having run first. The public typed members pass their work to base-class methods
' and cast between IBusinessObject and ICustomerDemographic, so callers never handle the untyped
' items.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces

Namespace CustomerInfo
''' <summary>A collection of CustomerDemographic objects.</summary>
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of CustomerDemographic objects.")> _
Partial Public Class CustomerDemographics
  Inherits BusinessObjectCollection
  Implements API.CustomerInfo.ICustomerDemographics

#Region "New"

  ''' <summary>
  ''' Each constructor only forwards its arguments to the matching base constructor and adds no
  ''' state of its own.
  ''' </summary>
  Public Sub New()

    MyBase.new()

  End Sub

  ''' <summary>
  ''' Builds a collection scoped to an organization and organization unit, which are handed on
  ''' unchanged.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

    MyBase.new(OrgId, OrgUnitId)

  End Sub

  ''' <summary>
  ''' Builds a collection that is named and attached to a parent business object; a non-empty Name
  ''' given here is kept by InitializeClass.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

    MyBase.new(Name, ParentObject)

  End Sub

  ''' <summary>
  ''' Deserialization constructor; the runtime needs it to rebuild the collection from a
  ''' SerializationInfo stream.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

    MyBase.New(info, context)

  End Sub

#End Region

#Region "Initialize"

  ''' <summary>
  ''' Sets identity and type information that InitializeSchema and the typed members depend on.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' A name passed in through a constructor wins; the default is applied only when the name is
    ' still empty.
    If Me.Name.Length = 0 Then

      Me.Name = "CustomerDemographics"

    End If

    Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo

    ' The concrete list and item types are looked up at runtime rather than written in, so the
    ' collection uses whatever classes App maps these interfaces to.
    _ListInterface = GetType(API.CustomerInfo.ICustomerDemographics)
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(API.CustomerInfo.ICustomerDemographic)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

  ''' <summary>
  ''' Builds one schema and adds each property description to it in turn; only three properties get
  ''' a PropertySequenceNumber (1, 2 and 3).
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim sch As ISchema
    Dim prp As IPropertyInfo
    Dim strProp As StringValuePropertyInfo
    Dim dtProp As DateValuePropertyInfo
    Dim csProp As CodePropertyInfo

    sch = New Schema()
    sch.Name = _ListInterface.FullName
    sch.ItemCaption = "Customer Demographic"
    sch.TableName = "CUS_DEMOGRAPHIC"
    sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    ' The only property with a KeyPosition, auto-numbered and kept between 0 and 999999999999
    ' (twelve nines); Fill(Long) filters on it.
    prp = New LongValuePropertyInfo()
    Dim L1 As LongValuePropertyInfo = CType(prp, LongValuePropertyInfo)

    With L1
      .Name = "CustomerDemographicId"
      .ColumnName = "CUS_DEMOGRAPHIC_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Demographic ID"
      .Description = "This value property displays the demographic ID."
      .IsValueType = True
      .IsAutoNumbered = True
      .IsRequired = True
      .KeyPosition = 1
      .PropertySequenceNumber = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "NUMERIC_ID"
    End With
    sch.Add(prp)

    ' Its maximum length comes from the runtime parameter CustomerIDLength rather than a constant,
    ' and it is set up for uppercase with '0' as the left padding character.
    strProp = New StringValuePropertyInfo()
    Dim s1 As StringValuePropertyInfo = CType(strProp, StringValuePropertyInfo)

    With s1
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Customer ID"
      .Description = "This value property displays the customer ID."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = StringPaddingDirectionEnum.PrefixLeft
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "CUSTOMER_ID"
    End With
    sch.Add(strProp)

    ' Stored as Int32 and limited to 0 through 999.
    Dim intProp As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
    Dim i1 As IntegerValuePropertyInfo = CType(intProp, IntegerValuePropertyInfo)

    With i1
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Sub ID"
      .Description = "This value property displays the sub customer ID."
      .IsValueType = True
      .IsRequired = True
      .MinValue = 0
      .MaxValue = 999
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "SUB_SEQUENCE"
    End With
    sch.Add(intProp)

    ' UserD1 is the required begin date; the matching end date UserD2 below is optional.
    dtProp = New DateValuePropertyInfo
    Dim D1 As DateValuePropertyInfo = CType(dtProp, DateValuePropertyInfo)

    With D1
      .Name = "UserD1"
      .ColumnName = "USER_D1"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Begin Date"
      .Description = "This value property displays the begin date."
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "datetime"
    End With
    sch.Add(dtProp)

    dtProp = New DateValuePropertyInfo
    Dim D2 As DateValuePropertyInfo = CType(dtProp, DateValuePropertyInfo)

    With D2
      .Name = "UserD2"
      .ColumnName = "USER_D2"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "End Date"
      .Description = "This value property displays the end date."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "datetime"
    End With
    sch.Add(dtProp)

    ' Unlike the ID properties, this number may be negative, with a range that is symmetric about
    ' zero.
    Dim lgProp As LongValuePropertyInfo = New LongValuePropertyInfo()
    Dim L2 As LongValuePropertyInfo = CType(lgProp, LongValuePropertyInfo)

    With L2
      .Name = "UserN1"
      .ColumnName = "USER_N1"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Number"
      .Description = "This value property displays the number."
      .IsValueType = True
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "numeric"
    End With
    sch.Add(lgProp)

    ' Free-text comments are capped at 2000 characters.
    strProp = New StringValuePropertyInfo()
    Dim s2 As StringValuePropertyInfo = CType(strProp, StringValuePropertyInfo)

    With s2
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Comments"
      .Description = "This value property displays the comments."
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "varchar"
    End With
    sch.Add(strProp)

    ' The creating user is required, at most 20 characters and uppercase; the modifying user below
    ' has the same limits but is optional.
    strProp = New StringValuePropertyInfo()
    Dim s3 As StringValuePropertyInfo = CType(strProp, StringValuePropertyInfo)

    With s3
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "USER_ID"
    End With
    sch.Add(strProp)

    dtProp = New DateValuePropertyInfo
    Dim d3 As DateValuePropertyInfo = CType(dtProp, DateValuePropertyInfo)

    With d3
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "datetime"
    End With
    sch.Add(dtProp)

    strProp = New StringValuePropertyInfo()
    Dim s4 As StringValuePropertyInfo = CType(strProp, StringValuePropertyInfo)

    With s4
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "USER_ID"
    End With
    sch.Add(strProp)

    dtProp = New DateValuePropertyInfo
    Dim d4 As DateValuePropertyInfo = CType(dtProp, DateValuePropertyInfo)

    With d4
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "datetime"
    End With
    sch.Add(dtProp)

    ' The concurrency ID starts at 0 through DefaultValue and shares the 0 to 999999999999 range
    ' of the key.
    lgProp = New LongValuePropertyInfo()
    Dim L3 As LongValuePropertyInfo = CType(lgProp, LongValuePropertyInfo)

    With L3
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .DefaultValue = 0
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .TypeRef = "CONCURRENCY_ID"
    End With
    sch.Add(lgProp)

    ' A reference-code property: its allowed values come from the CUS subsystem, DEMOGRAPHIC type,
    ' given as two fixed parameters flagged False.
    csProp = New CodePropertyInfo()
    Dim C1 As CodePropertyInfo = CType(csProp, CodePropertyInfo)

    With C1
      .Name = "DemographicCode"
      .ColumnName = "DEMOGRAPHIC_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.ReferenceCode
      .Type = GetType(API.Core.AppCode)
      .Caption = "Demographics"
      .Description = "This code property displays the Demographic code."
      .PropertySequenceNumber = 2
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC", False))
    End With
    sch.Add(csProp)

    ' The subcode repeats the code's two fixed parameters and adds a third. That parameter is the
    ' only one flagged True, and its value is the column name of the code property above rather
    ' than a literal.
    csProp = New CodePropertyInfo()
    Dim C2 As CodePropertyInfo = CType(csProp, CodePropertyInfo)

    With C2
      .Name = "DemographicSubcode"
      .ColumnName = "DEMOGRAPHIC_SUBCODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.ReferenceCode
      .Type = GetType(API.Core.AppSubcode)
      .Caption = "Sub-Demographics"
      .Description = "This code property displays the Demographic subcode."
      .PropertySequenceNumber = 3
      .IsRequired = True
      .IsAvailableforAdvancedSearch = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "DEMOGRAPHIC", False))
      .Parameters.Add(New CodeParameter("Code", "DEMOGRAPHIC_CODE", True))
    End With
    sch.Add(csProp)

    ' Unlike every other property, this one has no ColumnName or TypeRef, and its description
    ' calls it transient.
    prp = New BooleanValuePropertyInfo()
    Dim b1 As BooleanValuePropertyInfo = CType(prp, BooleanValuePropertyInfo)

    With b1
      .Name = "SelectConnectionForWalker"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.Value
      .Caption = ""
      .Description = "This transient property select connection for walker."
      .IsValueType = True
      .AccessModifier = AccessModifiers.ReadOnlyControl
    End With
    sch.Add(prp)

    ' The schema is registered only after all of its properties have been added.
    Me.Schemas.Add(sch)

  End Sub

  ''' <summary>
  ''' Finds a public static PropertyDescriptors method on the concrete item type; FlattenHierarchy
  ''' lets it find one declared on a base class. If none exists, it falls back to the standard
  ''' TypeDescriptor properties of that type.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    Dim objType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerDemographic))
    Dim MI As MethodInfo = objType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
    If MI Is Nothing Then
      Return TypeDescriptor.GetProperties(objType)
    Else
      ' The method is static, so it is invoked with no target instance and no arguments.
      Return CType(MI.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If

  End Function

#End Region

#Region "ICustomerDemographicList Members"

  ''' <summary>
  ''' Typed indexer that returns Nothing instead of throwing when the index is out of range; with
  ''' three items, index 3 or -1 gives Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerDemographic

    Get

      ' Both comparisons are always evaluated because And does not short-circuit; neither can
      ' fail, so the result is the same.
      If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then

        Return CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerDemographic)

      End If

      Return Nothing

    End Get

  End Property

  ''' <summary>
  ''' Loads only the record with this ID by replacing any earlier criteria with a single filter and
  ''' then running the base Fill. Without Reset, old criteria would still narrow the result;
  ''' Fill(42) filters CustomerDemographicId on "42".
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal CustomerDemographicId As Long) Implements API.CustomerInfo.ICustomerDemographics.Fill

    Filter.Reset()
    Filter.Add("CustomerDemographicId", CStr(CustomerDemographicId))
    Fill()

  End Sub

  ''' <summary>
  ''' Returns the index of the added item as Count - 1, so with five items before the call it
  ''' returns 5. This matches the item's position only if the base Add appends at the end.
  ''' </summary>
  Public Function Add(ByVal Item As API.CustomerInfo.ICustomerDemographic) As Integer Implements API.CustomerInfo.ICustomerDemographics.Add

    MyBase.Add(CType(Item, IBusinessObject))
    Return Count - 1

  End Function

  ''' <summary>
  ''' Shadows the untyped base AddNew so that interface callers get an ICustomerDemographic back.
  ''' </summary>
  Public Shadows Function AddNew() As API.CustomerInfo.ICustomerDemographic Implements API.CustomerInfo.ICustomerDemographics.AddNew

    Return CType(MyBase.AddNew, API.CustomerInfo.ICustomerDemographic)

  End Function

  ''' <summary>
  ''' Obtains an object from BaseCreateNew and marks it as new before returning it as the item
  ''' interface.
  ''' </summary>
  Public Function CreateNew() As API.CustomerInfo.ICustomerDemographic Implements API.CustomerInfo.ICustomerDemographics.CreateNew

    Dim obj As IBusinessObject = BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return CType(obj, API.CustomerInfo.ICustomerDemographic)

  End Function

  ''' <summary>
  ''' The typed item is handed to the base Remove unchanged.
  ''' </summary>
  Public Sub Remove(ByVal Item As API.CustomerInfo.ICustomerDemographic) Implements API.CustomerInfo.ICustomerDemographics.Remove

    MyBase.Remove(Item)

  End Sub

#End Region

End Class
End Namespace
