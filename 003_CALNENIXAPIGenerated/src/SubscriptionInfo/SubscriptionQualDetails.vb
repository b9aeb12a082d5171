' Holds a typed, bindable list of subscription qualification detail records and describes how
' those records map onto the SUB_QUAL_DETAIL table. InitializeClass resolves the concrete list and
' item types from their interfaces through App, and InitializeSchema reads the list interface
' field set there. Fill builds a filter from the seven key values and then runs the parameterless
' Fill on it. The schema marks seven key columns and a zero-or-one composition link to the
' qualification master on four of them. The shared PropertyDescriptors describes the resolved item
' type rather than the collection itself.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo

  ''' <summary>
  ''' A collection of SubscriptionQualDetail objects.
  ''' </summary>
  <System.Serializable()> _
  <ComponentModel.Description("A collection of SubscriptionQualDetail objects.")> _
  <ComponentModel.Bindable(True)> _
  <ComponentModel.ListBindable(True)> _
  Public Class SubscriptionQualDetails
    Inherits BusinessObjectCollection
    Implements ISubscriptionQualDetails


#Region " Constructors "

    ''' <summary>
    ''' Each constructor passes its arguments straight to the base constructor of the same shape and
    ''' adds no setup of its own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' The (info, context) signature is the one .NET serialization calls when rebuilding an
    ''' instance, which is needed here because the class is marked Serializable; it defers entirely
    ''' to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region
#Region " InitializeClass "

    Protected Overrides Sub InitializeClass()
      ' A name that is already present is kept; only an empty Name gets the default.
      If Name.Length = 0 Then Name = "SubscriptionQualDetails"
      CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
      ' The concrete list and item types are whatever App maps these interfaces to. Each interface
      ' field is assigned before its lookup because it is the lookup argument.
      _ListInterface = GetType(ISubscriptionQualDetails)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISubscriptionQualDetail)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)


    End Sub

#End Region


    ''' <summary>
    ''' Returns the item at the specified zero-based index or Nothing
    ''' </summary>
    ''' <param name="nIndex">Index of requested item</param>
    ''' <remarks>Preferred over the standard Item property because it returns an object of the proper type for the collection</remarks>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ISubscriptionQualDetail Implements ISubscriptionQualDetails.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. For example, with 3 items,
        ' index 2 returns the last item, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), ISubscriptionQualDetail) Else Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' The seven arguments are the same fields that InitializeSchema gives KeyPositions 1 to 7, so
    ''' one call narrows the filter to a single composite key. Filter.Reset runs first so that
    ''' criteria from an earlier Fill do not carry over into this one.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal QualificationDate As Date, ByVal QualificationSection As String, ByVal QualificationSectionCode As String, ByVal QualificationSectionSubCode As String) Implements ISubscriptionQualDetails.Fill
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("ProductId", CStr(ProductId))
      ' CStr renders the date as text using the current culture's date format, so the filter value
      ' depends on the culture the code runs under.
      Filter.Add("QualificationDate", CStr(QualificationDate))
      Filter.Add("QualificationSection", QualificationSection)
      Filter.Add("QualificationSectionCode", QualificationSectionCode)
      Filter.Add("QualificationSectionSubCode", QualificationSectionSubCode)
      ' The parameterless Fill is called only after all seven criteria are in place. Calling it
      ' earlier would run with a partial filter.
      Fill()
    End Sub

    ''' <summary>
    ''' The returned position is Count - 1, read after the base Add. For example, with two items
    ''' already present, adding a third returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ISubscriptionQualDetail) As Integer Implements ISubscriptionQualDetails.Add
      MyBase.Add(Item)
      Return Count - 1
    End Function
    Public Overloads Function AddNew() As ISubscriptionQualDetail Implements ISubscriptionQualDetails.AddNew
      Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Unlike AddNew, this path explicitly sets IsNewObjectFlag on the object from BaseCreateNew
    ''' before returning it as the typed interface.
    ''' </summary>
    Public Overloads Function CreateNew() As ISubscriptionQualDetail Implements ISubscriptionQualDetails.CreateNew
      Dim o As IBusinessObject
      o = MyBase.BaseCreateNew()
      o.IsNewObjectFlag = True
      Return o
    End Function

    Public Overloads Sub Remove(ByVal Item As ISubscriptionQualDetail) Implements ISubscriptionQualDetails.Remove
      MyBase.Remove(Item)
    End Sub

#Region "Schema "

    ''' <summary>
    ''' The schema is named after _ListInterface.FullName, so it depends on InitializeClass having
    ''' set that field first. The order of Schema.Add calls below fixes the order in which
    ''' properties are listed, not the key order, which KeyPosition sets.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As ISchema

      Schema = New Schema
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Subscription Qual Detail"
      Schema.TableName = "SUB_QUAL_DETAIL"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' The variable numbers do not follow the order in which the properties are added. For
      ' example, vpi11 (QualificationDate) is added before vpi5, and vpi12a is declared further
      ' down.
      Dim vpi1 As StringValuePropertyInfo
      Dim vpi2 As LongValuePropertyInfo
      Dim vpi3 As StringValuePropertyInfo
      Dim vpi4 As DateValuePropertyInfo
      Dim vpi5 As StringValuePropertyInfo
      Dim vpi6, vpi7 As CodePropertyInfo
      Dim vpi8 As StringValuePropertyInfo
      Dim vpi9 As DateValuePropertyInfo
      Dim vpi10 As LongValuePropertyInfo
      Dim vpi11 As DateValuePropertyInfo
      Dim vpi12 As ListPropertyInfo
      Dim vpiint1 As IntegerValuePropertyInfo
      vpi1 = New StringValuePropertyInfo
      With vpi1
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        ' MasterCustomerId, SubCustomerId, ProductId, QualificationDate, QualificationSection,
        ' QualificationSectionCode and QualificationSectionSubCode take KeyPositions 1 to 7 in
        ' that order, matching the parameter order of Fill.
        .KeyPosition = 1
        ' The maximum length is read from the runtime parameters rather than fixed. The value is
        ' set to be uppercased and padded on the left with '0' characters, with an empty prefix.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(vpi1)

      vpiint1 = New IntegerValuePropertyInfo
      With vpiint1
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = 0
        ' Sub IDs are limited to the range 0 to 999.
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(vpiint1)

      vpi2 = New LongValuePropertyInfo
      With vpi2
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MinValue = 0
        ' The upper bound 999999999999 has twelve digits and fits well inside a Long.
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(vpi2)

      vpi3 = New StringValuePropertyInfo
      With vpi3
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' Among the four audit fields, only AddedBy is marked IsRequired; ChangedBy, AddedOn and
        ' ChangedOn are optional.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(vpi3)

      vpi4 = New DateValuePropertyInfo
      With vpi4
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(vpi4)

      vpi8 = New StringValuePropertyInfo
      With vpi8
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(vpi8)

      vpi9 = New DateValuePropertyInfo
      With vpi9
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(vpi9)

      vpi10 = New LongValuePropertyInfo
      With vpi10
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(vpi10)

      vpi11 = New DateValuePropertyInfo
      With vpi11
        .Name = "QualificationDate"
        .ColumnName = "QUALIFICATION_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualification Date"
        .Description = "This value property displays the qualification date."
        .IsValueType = True
        ' QualificationDate is the fourth key part but, unlike the other six key fields, is not
        ' marked IsRequired.
        .KeyPosition = 4
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      Schema.Add(vpi11)

      vpi5 = New StringValuePropertyInfo
      With vpi5
        .Name = "QualificationBatch"
        .ColumnName = "QUALIFICATION_BATCH"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Qualification Batch"
        .Description = "This value property displays the qualification batch."
        .IsValueType = True
        .MaxLength = 10
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "BATCH_ID"
      End With
      Schema.Add(vpi5)

      vpi6 = New CodePropertyInfo
      With vpi6
        .Name = "QualificationSection"
        .ColumnName = "QUALIFICATION_SECTION"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.QualificationSection)
        .Caption = "Section"
        .Description = "This code property displays the Qualification Section."
        .KeyPosition = 5
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        ' The three code properties form a chain. Section takes only the OPTION_1 parameter,
        ' Section Code adds a TYPE parameter naming the QUALIFICATION_SECTION column, and Sub-code
        ' names both parent columns.
        .Parameters.Add(New CodeParameter("OPTION_1", "auditagencycode", False))
      End With
      Schema.Add(vpi6)


      vpi7 = New CodePropertyInfo
      With vpi7
        .Name = "QualificationSectionCode"
        .ColumnName = "QUALIFICATION_SECTION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.QualificationSectionCode)
        .Caption = "QUESTION"
        .Description = "This code property displays the Qualification Section Code."
        .KeyPosition = 6
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("OPTION_1", "auditagencycode", False))
        ' This second parameter ties the list of valid question codes to the QUALIFICATION_SECTION
        ' column of the same record.
        .Parameters.Add(New CodeParameter("TYPE", "QUALIFICATION_SECTION", True))
      End With
      Schema.Add(vpi7)

      Dim vpi12a As CodePropertyInfo
      vpi12a = New CodePropertyInfo
      With vpi12a
        .Name = "QualificationSectionSubCode"
        .ColumnName = "QUALIFICATION_SECTION_SUBCODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.QualificationSectionSubCode)
        .Caption = "RESPONSE"
        .Description = "This code property displays the Qualification Section Sub-code."
        .KeyPosition = 7
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("TYPE", "QUALIFICATION_SECTION", True))
        ' The Sub-code refers to both the section and section-code columns and drops the OPTION_1
        ' parameter that its two parents carry.
        .Parameters.Add(New CodeParameter("CODE", "QUALIFICATION_SECTION_CODE", True))

      End With
      Schema.Add(vpi12a)

      vpi12 = New ListPropertyInfo
      With vpi12
        ' The link to the qualification master has no column of its own. It matches on the first
        ' four key fields, with values propagated in both directions, and allows at most one
        ' master. For example, a detail with a given customer, sub ID, product and date relates to
        ' the single master sharing those four values, or to none.
        .Name = "SubscriptionQualMasterInfo"
        .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMaster)
        .PropertyType = PropertyTypeEnum.Relationship
        .Caption = "Subscription Qual Master"
        .Description = "This list property displays the subscription qualification information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Both))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Both))
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.Both))
        .Relationship.Add(New RelationshipPair("QualificationDate", "QualificationDate", True, ValuePropogationFlags.Both))
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = Enumerations.AccessModifiers.Public
      End With

      Schema.Add(vpi12)

      ' The schema is registered only after every property, including the relationship, has been
      ' added to it.
      Schemas.Add(Schema)


    End Sub

    ''' <summary>
    ''' Shadows hides the base's shared member of the same name. The descriptors returned describe
    ''' the resolved item type, which suits binding a list to its row properties.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim m As System.Reflection.MethodInfo
      Const MethodName As String = "PropertyDescriptors"
      Const bf As System.Reflection.BindingFlags = Reflection.BindingFlags.Static Or _
                                                   Reflection.BindingFlags.Public Or _
                                                   Reflection.BindingFlags.FlattenHierarchy

      ' The concrete item type is looked up through App rather than named directly, so the result
      ' follows App's interface mapping.
      Dim s As Type = App.GetAPITypeForInterface(GetType(ISubscriptionQualDetail))

      ' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors declared on a
      ' base of the item type, not only on the type itself.
      m = s.GetMethod(MethodName, bf)

      ' When no such method exists, the standard TypeDescriptor properties of the item type are
      ' used instead.
      If m Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(s)
      Else
        ' Both arguments are Nothing because the found method is shared and is called with no
        ' parameters.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class

End Namespace
