' Holds a typed list of subscription issue advertising ad-page view records backed by a database
' view. InitializeClass fixes the list name, namespace and interface-to-type mappings, which
' InitializeSchema then relies on when it names the schema and describes its eight columns with
' their key positions. Fill with arguments resets the filter, loads each criterion as a string,
' and hands off to the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members cast
' between the item interface and the base IBusinessObject. PropertyDescriptors asks the registered
' item type for its own descriptor list through reflection.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
  ''' <inheritdoc cref="ISubscriptionIssueAdvertisingAdPagesViewList"/>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of Subscription Issue Advertising Ad Pages View objects")>
  Public Class SubscriptionIssueAdvertisingAdPagesViewList
    Inherits BusinessObjectCollection
    Implements ISubscriptionIssueAdvertisingAdPagesViewList


#Region " Framework Members "
    ''' <inheritdoc/>
    Public Sub New()
      ' Parameterless form; InitializeClass supplies the default name when none is given.
      MyBase.New()
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal OrgId As String, OrgUnitId As String)
      ' Scopes the list to an organization and unit at construction time.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <inheritdoc/>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
      ' Names the list and ties it to a parent object, so the default name in InitializeClass is
      ' not applied.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <inheritdoc/>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization entry point required by the Serializable attribute.
      MyBase.New(info, context)
    End Sub

    ''' <inheritdoc/>
    Protected Overrides Sub InitializeClass()
      ' Assigns the default name only when none was set, so a name given through the constructor
      ' is kept.
      If Name.Length = 0 Then
        Name = "SubscriptionIssueAdvertisingAdPagesViewList"
      End If
      CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
      _ListInterface = GetType(ISubscriptionIssueAdvertisingAdPagesViewList)
      ' Must run after _ListInterface is assigned, because the concrete list type is resolved from
      ' it; the item pair follows the same order.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ISubscriptionIssueAdvertisingAdPagesView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <inheritdoc/>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ISubscriptionIssueAdvertisingAdPagesView Implements ISubscriptionIssueAdvertisingAdPagesViewList.Item
      Get
        ' Both bounds are checked, so with 3 items an index of 3 or -1 returns Nothing instead of
        ' throwing.
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          Return CType(MyBase.Item(nIndex), ISubscriptionIssueAdvertisingAdPagesView)
        End If
        Return Nothing
      End Get
    End Property
#End Region

#Region " Business Methods "
    ''' <inheritdoc/>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, OrganizationUnitId As String, ByVal MediaCode As String, ByVal ProductId As Long, ByVal IssueSeq As Long, ByVal SupplementSeq As Long, ByVal ClassifiedAdPages As Decimal, ByVal DisplayAdPages As Decimal) Implements ISubscriptionIssueAdvertisingAdPagesViewList.Fill
      ' Clears earlier criteria so a repeat Fill does not combine the old filter with the new one.
      Me.Filter.Reset()

      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Filter.Add("MediaCode", MediaCode)
      ' Filter values are all passed as strings; for example a ProductId of 42 is added as "42".
      Me.Filter.Add("ProductId", CStr(ProductId))
      Me.Filter.Add("IssueSeq", CStr(IssueSeq))
      Me.Filter.Add("SupplementSeq", CStr(SupplementSeq))
      ' The ad-page counts go in as criteria beside the identifying fields, matching their key
      ' positions 7 and 8 in the schema.
      Me.Filter.Add("ClassifiedAdPages", CStr(ClassifiedAdPages))
      Me.Filter.Add("DisplayAdPages", CStr(DisplayAdPages))

      ' Runs the base load, which uses the filter built above.
      Me.Fill()

    End Sub

    ''' <inheritdoc/>
    Public Overloads Function Add(ByVal Item As ISubscriptionIssueAdvertisingAdPagesView) As Integer Implements ISubscriptionIssueAdvertisingAdPagesViewList.Add
      ' Returns Count - 1 as the index of the added item, e.g. 4 after the list grows to 5
      ' entries.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <inheritdoc/>
    Public Shadows Function AddNew() As ISubscriptionIssueAdvertisingAdPagesView Implements ISubscriptionIssueAdvertisingAdPagesViewList.AddNew
      ' Shadows the base AddNew only to cast the result to the item interface.
      Return CType(MyBase.AddNew(), ISubscriptionIssueAdvertisingAdPagesView)
    End Function

    ''' <inheritdoc/>
    Public Shadows Function CreateNew() As ISubscriptionIssueAdvertisingAdPagesView Implements ISubscriptionIssueAdvertisingAdPagesViewList.CreateNew
      ' Unlike AddNew, this builds the object through BaseCreateNew and sets its new-object flag
      ' explicitly before returning it.
      Dim oObj As IBusinessObject = MyBase.BaseCreateNew
      oObj.IsNewObjectFlag = True
      Return CType(oObj, ISubscriptionIssueAdvertisingAdPagesView)
    End Function

    ''' <inheritdoc/>
    Public Sub Remove(ByVal Item As ISubscriptionIssueAdvertisingAdPagesView) Implements ISubscriptionIssueAdvertisingAdPagesViewList.Remove
      ' Casts to IBusinessObject so the base collection's Remove is used.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region


#Region " Schema "
    ''' <inheritdoc/>
    Protected Overrides Sub InitializeSchema()
      ' Describes the view's columns once for the list; each PropertyInfo maps a property name to
      ' a column, type and key position.
      Dim oSchema As ISchema
      Dim oStringValuePropertyInfo As StringValuePropertyInfo
      Dim oLongValuePropertyInfo As LongValuePropertyInfo
      Dim oDecimalValuePropertyInfo As DecimalValuePropertyInfo
      Dim oPropertyInfoCol As IPropertyInfoList
      Dim oCodePropertyInfo As CodePropertyInfo

      'Create a new Schema object
      oSchema = New Schema
      ' The schema is named after the list interface's full name, so it depends on InitializeClass
      ' having set _ListInterface.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Subscription Issue Advertising Ad Pages View"
      ' The source is a database view, as the next line records through DatabaseObjectType.
      oSchema.TableName = "SUB_ISSUE_ADV_AD_PAGES_VW"
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      'Get a reference to the Property Info Collection for this Schema
      oPropertyInfoCol = CType(oSchema, IPropertyInfoList)

      'Generate PropertyInfo objects for each database column, and add them to the Schema object
      oStringValuePropertyInfo = New StringValuePropertyInfo()
      ' First key column: required, at most 8 characters, uppercased.
      With oStringValuePropertyInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oPropertyInfoCol.Add(oStringValuePropertyInfo)

      oStringValuePropertyInfo = New StringValuePropertyInfo()
      With oStringValuePropertyInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the organization unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      oPropertyInfoCol.Add(oStringValuePropertyInfo)

      ' Key position 4; values are limited to the twelve-digit range from -999999999999 to
      ' 999999999999.
      oLongValuePropertyInfo = New LongValuePropertyInfo()
      With oLongValuePropertyInfo
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Product Id"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oPropertyInfoCol.Add(oLongValuePropertyInfo)

      ' Same range as ProductId, but not marked required, although it is part of the key.
      oLongValuePropertyInfo = New LongValuePropertyInfo()
      With oLongValuePropertyInfo
        .Name = "IssueSeq"
        .ColumnName = "ISSUE_SEQ"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Issue Seq"
        .Description = "This value property displays the subscription issues sequence."
        .IsValueType = True
        .KeyPosition = 5
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oPropertyInfoCol.Add(oLongValuePropertyInfo)

      oLongValuePropertyInfo = New LongValuePropertyInfo()
      With oLongValuePropertyInfo
        .Name = "SupplementSeq"
        .ColumnName = "SUPPLEMENT_SEQ"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Supplement Seq"
        .Description = "This value property displays the subscription's supplement sequence."
        .IsValueType = True
        .KeyPosition = 6
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oPropertyInfoCol.Add(oLongValuePropertyInfo)

      ' No minimum or maximum is set for either decimal ad-page column.
      oDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With oDecimalValuePropertyInfo
        .Name = "ClassifiedAdPages"
        .ColumnName = "CLASSIFIED_AD_PAGES"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Classified Ad Pages"
        .Description = "This value property displays the number of classified ad pages."
        .IsValueType = True
        .KeyPosition = 7
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "decimal"
      End With
      oPropertyInfoCol.Add(oDecimalValuePropertyInfo)

      oDecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With oDecimalValuePropertyInfo
        .Name = "DisplayAdPages"
        .ColumnName = "DISPLAY_AD_PAGES"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Display Ad Pages"
        .Description = "This value property displays the number of display ad pages."
        .IsValueType = True
        .KeyPosition = 8
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "decimal"
      End With
      oPropertyInfoCol.Add(oDecimalValuePropertyInfo)

      ' Added last but given key position 3, so key order follows KeyPosition, not the order
      ' columns are added.
      oCodePropertyInfo = New CodePropertyInfo()
      With oCodePropertyInfo
        .Name = "MediaCode"
        .ColumnName = "MEDIA_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Media Code"
        .Description = "This code property displays the Media code."
        .KeyPosition = 3
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' Restricts the code values to the MEDIA code type.
        .Parameters.Add(New CodeParameter("Type", "MEDIA", False))
      End With
      oPropertyInfoCol.Add(oCodePropertyInfo)

      'Finally, add the Schema to the SchemaList
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors for this object
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Hands off to the item type's own shared PropertyDescriptors so the list binds the same
      ' columns in the same order as its items.
      Dim oMethod As System.Reflection.MethodInfo
      Dim oType As System.Type

      oType = App.GetAPITypeForInterface(GetType(ISubscriptionIssueAdvertisingAdPagesView))
      ' FlattenHierarchy lets GetMethod also find a public shared PropertyDescriptors declared on
      ' a base class of the item type.
      oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' With no such method, TypeDescriptor returns every property of the item type, unfiltered
      ' and in default order.
      If oMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' A shared method is invoked with Nothing as the target and no arguments.
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
