' Defines the bindable collection of order domestic ship country records and the metadata that
' maps them to the ORD_DOMESTIC_SHIP_COUNTRY table. InitializeClass sets the collection name and
' resolves the list and item types through the application's interface-to-type mapping.
' InitializeSchema then describes each column, the three-part key and an association to the
' country collection. Fill loads rows by setting the inherited filter to the key values before
' calling the base fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection with casts to the item interface, and the shared PropertyDescriptors hands binding
' metadata to the item type.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX

Namespace OrderInfo
''' <summary>
''' A collection of OrderDomesticShipCountry objects.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of OrderDomesticShipCountry objects.")> _
Public Class OrderDomesticShipCountries
  Inherits Core.BusinessObjectCollection
  Implements API.OrderInfo.IOrderDomesticShipCountries

  #Region "Constructors"
  ''' <summary>
  ''' Each constructor only forwards to the matching base constructor, so setup specific to this
  ''' collection lives in the overrides below.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  ''' <summary>
  ''' Deserialization constructor for this Serializable type; restoring the state is left entirely
  ''' to the base class.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub
  #End Region

  #Region "Schema Definition"
  #Region "InitializeClass"
  Protected Overrides Sub InitializeClass()
    ' Only an empty name is replaced, so a non-empty name already set is kept; Name must not be
    ' Nothing here, because its Length is read.
    If Name.Length = 0 Then Name = "OrderDomesticShipCountries"
    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
    ' InitializeSchema uses _ListInterface.FullName as the schema name, so this assignment must be
    ' in place before the schema is built.
    Me._ListInterface = GetType(API.OrderInfo.IOrderDomesticShipCountries)
    ' The concrete list and item types are whatever GetAPITypeForInterface returns for each
    ' interface, not types fixed in this class.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(API.OrderInfo.IOrderDomesticShipCountry)
    Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub
  #End Region

  #End Region

  #Region "Strongly typed functions and properties"
  Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDomesticShipCountry 
    Get
      ' An out-of-range index returns Nothing instead of throwing. With three items, indexes 0 to
      ' 2 return items, while -1 or 3 return Nothing. Both comparisons are evaluated, because And
      ' does not short-circuit.
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
      Return DirectCast(MyBase.Item(nIndex), API.OrderInfo.IOrderDomesticShipCountry)
      Else
      Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' The filter names must match the schema property names OrganizationId, OrganizationUnitId and
  ''' CountryCode, which are also the key columns at positions 1 to 3.
  ''' </summary>
  Public Overridable Shadows Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CountryCode As String)
      ' The filter is reset first so that criteria left from an earlier Fill do not narrow this
      ' query.
      MyBase.Filter.Reset()
      MyBase.Filter.Add("OrganizationId", OrganizationId)
      MyBase.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      MyBase.Filter.Add("CountryCode", CountryCode)
      MyBase.Fill()
  End Sub

  ''' <summary>
  ''' The index is computed as Count - 1 after the base add. It is the item's position if the base
  ''' appends at the end: adding to a collection of 3 items returns 3.
  ''' </summary>
  Public Function Add(ByVal Item As API.OrderInfo.IOrderDomesticShipCountry) As Integer
    MyBase.Add(DirectCast(Item, API.Core.IBusinessObject))
    Return Count - 1
  End Function

  ''' <summary>
  ''' Shadows the untyped AddNew. DirectCast throws InvalidCastException if the base creates an
  ''' object that does not implement the item interface.
  ''' </summary>
  Public Shadows Function AddNew() As API.OrderInfo.IOrderDomesticShipCountry
    Return DirectCast(MyBase.AddNew, API.OrderInfo.IOrderDomesticShipCountry)
  End Function

  Public Function CreateNew() As API.OrderInfo.IOrderDomesticShipCountry
    ' This function is typically used when copying objects from one collection to another. 
    ' By marking the new object IsNewObjectFlag = True it will automatically be added to the collection
    ' when the copied object is SaveChanged() on the target.
    Dim obj As API.Core.IBusinessObject = Me.BaseCreateNew
    obj.IsNewObjectFlag = True
    Return DirectCast(obj, API.OrderInfo.IOrderDomesticShipCountry)
  End Function

  ''' <summary>
  ''' Removal goes through the item's IBusinessObject view, so the cast fails for an item that does
  ''' not implement that interface.
  ''' </summary>
  Public Sub Remove(ByVal Item As API.OrderInfo.IOrderDomesticShipCountry)
    MyBase.Remove(DirectCast(Item, API.Core.IBusinessObject))
  End Sub
  #End Region

  #Region "Internal Functions"
  #Region "InitializeSchema"
  Protected Overrides Sub InitializeSchema()
    Dim objSchema As API.Core.ISchema = New API.Core.Schema
    Dim objV As API.Core.StringValuePropertyInfo
    Dim objD As API.Core.DateValuePropertyInfo
    Dim objL As API.Core.LongValuePropertyInfo
    Dim objLIST As API.Core.ListPropertyInfo

    objSchema.Name = _ListInterface.FullName
    objSchema.ItemCaption = "Order Domestic Ship Country"
    objSchema.TableName = "ORD_DOMESTIC_SHIP_COUNTRY"
    objSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

    '-------------------------------------------------------------
    'Key Value
    objV = New API.Core.StringValuePropertyInfo
    With objV
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and CountryCode form the
      ' composite key, in that order.
      .KeyPosition = 1
      .MaxLength = 8
      ' Key text is constrained to upper case and to MaxLength characters: 8 for the organization
      ' and org unit, and 5 for the country code below.
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
      .IsAvailableforAdvancedSearch = True
    End With
    objSchema.Add(objV)

    objV = New API.Core.StringValuePropertyInfo
    With objV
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
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "ORG"
      .IsAvailableforAdvancedSearch = True
    End With
    objSchema.Add(objV)

    objV = New API.Core.StringValuePropertyInfo
    With objV
      .Name = "CountryCode"
      .ColumnName = "COUNTRY_CODE"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Country"
      .Description = "This value property displays the country code."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 3
      .MaxLength = 5
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "COUNTRY_CODE"
      .IsAvailableforAdvancedSearch = True
    End With
    objSchema.Add(objV)

    '-------------------------------------------------------------
    'Common Properties

    objV = New API.Core.StringValuePropertyInfo
    With objV
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      ' AddedBy is marked required, whereas ChangedBy below is not.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    objSchema.Add(objV)

    objD = New API.Core.DateValuePropertyInfo
    With objD
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(objD)

    objV = New API.Core.StringValuePropertyInfo
    With objV
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "This value property displays the name of the last person to modify the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    objSchema.Add(objV)

    objD = New API.Core.DateValuePropertyInfo
    With objD
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    objSchema.Add(objD)

    objL = New API.Core.LongValuePropertyInfo
    With objL
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      ' ConcurrencyId is an Int64 limited to the range MinValue to MaxValue, so negative values
      ' fall outside its declared bounds.
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    objSchema.Add(objL)

    '-------------------------------------------------------------
    'List Properties
    objLIST = New API.Core.ListPropertyInfo
    ' CountryCodeInfo is an association rather than a column. It resolves to at most one entry of
    ' the application countries collection (MaxOccurs 1), and it may be absent (MinOccurs 0).
    With objLIST
      .Name = "CountryCodeInfo"
      .Type = GetType(API.ApplicationInfo.IApplicationCountry)
      .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
      .Caption = "Country Code Info"
      .Description = "This list property displays the country code information."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationCountries)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' The pair links this row's CountryCode to the target's CountryCode, which is the only
      ' matching criterion for the association.
      .Relationship.Add(New API.Core.RelationshipPair("CountryCode", "CountryCode", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
      .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Association
      .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    objSchema.Add(objLIST)

    ' The schema is registered on the collection only after every property has been added to it.
    Me.Schemas.Add(objSchema)
  End Sub
  #End Region

  #End Region

  #Region "Shared Functions"
  ''' <summary>
  ''' Delegates to the mapped item type. If that type exposes a public shared PropertyDescriptors
  ''' method, as OrderDomesticShipCountry declares, that method is invoked; otherwise the
  ''' framework's reflected properties for the type are returned.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim ObjType As Type = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDomesticShipCountry))
    Dim methodInfo As System.Reflection.MethodInfo

    ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
    ' item type also be found.
    methodInfo = ObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
                                               Reflection.BindingFlags.Public Or _
                                               Reflection.BindingFlags.FlattenHierarchy)
    If IsNothing(methodInfo) Then
      'If PropertyDescriptors() is not implemented as a shared method, then call the framework
      Return ComponentModel.TypeDescriptor.GetProperties(ObjType)
    Else
      'IF PropertyDescriptors is implemented as a shared method, then call it
      Return DirectCast(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function
  #End Region

End Class
End Namespace
