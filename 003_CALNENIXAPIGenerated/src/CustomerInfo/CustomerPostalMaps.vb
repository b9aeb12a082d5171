' Provides a bindable collection of customer postal map items, each keyed by master customer, sub
' customer, country code, postal code and primary search group. InitializeClass sets the
' collection name, namespace and list and item types, and InitializeSchema then reads them while
' it describes the CUS_POSTAL_MAP table column by column and registers that schema. Fill loads the
' items that match all five key values through the base filter. Add, AddNew, CreateNew and Remove
' wrap base operations with typed item signatures. PropertyDescriptors defers to the item type's
' own shared method when one exists.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.DataHelpers
Imports CALNENIX.Enumerations
Imports CALNENIX.ErrorCodes

Namespace CustomerInfo

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  '''   A collection of Customer Subgroup Postal Map objects </summary>
  ''' -----------------------------------------------------------------------------
  <Serializable()> _
  <Description("A collection of Customer Subgroup Postal Map objects")> _
  <ListBindable(true)> _
  <Bindable(True)> _
  Public Class CustomerPostalMaps 
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerPostalMaps
		  

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' InitializeClass replaces Name only when it is empty, so a non-empty name set before it runs
    ''' is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' InitializeSchema reads _ListInterface.FullName, so it depends on this method having run
    ''' first. Otherwise that read fails with a null reference.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "CustomerPostalMaps"
      End If
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerPostalMaps)
      ' The concrete list and item types come from App's registration for each interface, so they
      ' need not be this class or a fixed item class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerPostalMap)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
     
    End Sub
		
      
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing. With 3 items, indexes 0 to 2
    ''' return items, while -1 or 3 return Nothing, so callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerPostalMap Implements ICustomerPostalMaps.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerPostalMap)
        End If
        Return Nothing
      End Get
    End Property
    
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CountryCode As String, ByVal PostalCode As String, ByVal PrimarySearchGroup As String) Implements ICustomerPostalMaps.Fill
      ' Reset has to come first. Otherwise criteria from an earlier Fill would stay in the filter
      ' and narrow the new query.
      Filter.Reset
      ' The five filter names are the schema's five key properties (KeyPositions 1 to 5), so a
      ' call asks for rows matching every key part.
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", SubCustomerId)
      Filter.Add("CountryCode", CountryCode)
      Filter.Add("PostalCode", PostalCode)
      Filter.Add("PrimarySearchGroup", PrimarySearchGroup)
      ' The parameterless base Fill runs the load using the filter just built.
      Fill
    End Sub		
    
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPostalMap) As Integer Implements ICustomerPostalMaps.Add 
      ' Count - 1 is the last index once the base Add has appended the item. For example, with 2
      ' items beforehand, Count becomes 3 and 2 is returned.
      MyBase.Add(Item)
      Return Count - 1
    End Function
    
    Public Function AddNew() As ICustomerPostalMap Implements ICustomerPostalMaps.AddNew
      Return MyBase.AddNew()
    End Function
    
    Public Function CreateNew() As ICustomerPostalMap Implements ICustomerPostalMaps.CreateNew
      Dim bObject As IBusinessObject = BaseCreateNew()
      ' IsNewObjectFlag marks the object as new. The return then converts IBusinessObject to
      ' ICustomerPostalMap implicitly, which fails at run time if BaseCreateNew yields a type that
      ' doesn't implement it.
      bObject.IsNewObjectFlag = True
      Return bObject
    End Function
    
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPostalMap) Implements ICustomerPostalMaps.Remove
      ' The cast to IBusinessObject selects the base Remove that takes a business object.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
	
    ''' <summary>
    ''' KeyPosition values are set apart from the order in which properties are added. CountryCode
    ''' is added last but holds key position 3, after the two customer IDs and before PostalCode and
    ''' PrimarySearchGroup.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema(), p As CALNENIX.API.Core.PropertyInfo
      ' The schema is named after the list interface's full name, which is why _ListInterface must
      ' already be set.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Customer Postal Map"
        
      schema.TableName =  "CUS_POSTAL_MAP"
      schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
		
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Master Customer Id"
        .Description = "This value property displays the customer ID. "
        .IsValueType = True
        .IsRequired = True
        .KeyPosition =  1
        ' The length comes from runtime parameters instead of a fixed number, so it follows the
        ' configured customer ID length. The settings below then declare uppercase and left
        ' padding with "0".
        .MaxLength =  App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization =  Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "CUSTOMER_ID"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.IntegerValuePropertyInfo)
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the sub ID. "
        .IsValueType = True
        .IsRequired = True
        .KeyPosition =  2
        ' Limits SubCustomerId to at most three digits of either sign, from -999 to 999.
        .MinValue =  -999
        .MaxValue =  999
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "SUB_SEQUENCE"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Postal Code"
        .Description = "This value property displays the Postal Code."
        .IsValueType = True
        .IsRequired = True
        ' PostalCode can be set on a new record but is read-only on update. CountryCode has the
        ' same rule, while the two customer ID key parts don't set it.
        .IsReadOnly.OnUpdate =  True
        .KeyPosition =  4
        .MaxLength =  15
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "POSTAL_CODE"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "PrimarySearchGroup"
        .ColumnName = "PRIMARY_SEARCH_GROUP"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Primary Search Group"
        .Description = "This value property displays the Primary Search Group."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition =  5
        ' A MaxLength of 8000 goes with the generic varchar TypeRef, as it does for the two
        ' organization columns.
        .MaxLength =  8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "varchar"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record. "
        .IsValueType = True
        ' AddedBy and AddedOn are required, but ChangedBy and ChangedOn are not, so a record that
        ' has never been modified may have no change values.
        .IsRequired = True
        .MaxLength =  20
        .Capitalization =  Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "USER_ID"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.DateValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created. "
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "datetime"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record. "
        .IsValueType = True
        .MaxLength =  20
        .Capitalization =  Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "USER_ID"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.DateValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified. "
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "datetime"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.LongValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID. "
        .IsValueType = True
        .IsRequired = True
        ' The bounds are twelve digits either side of zero, beyond the Integer range, which is why
        ' this property is typed Long.
        .MinValue =  -999999999999
        .MaxValue =  999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "CONCURRENCY_ID"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        ' OrganizationID and OrganizationUnitID have no KeyPosition and are not required, so they
        ' are not key parts and Fill does not filter on them.
        .Name = "OrganizationID"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization ID"
        .Description = "This value property displays the Organization ID."
        .IsValueType = True
        .MaxLength =  8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "varchar"
      End With
      schema.Add(p)			
	
      p = New CALNENIX.API.Core.StringValuePropertyInfo()
      With CType(p, CALNENIX.API.Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitID"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization Unit ID"
        .Description = "This value property displays the Organization Unit ID."
        .IsValueType = True
        .MaxLength =  8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef =  "varchar"
      End With
      schema.Add(p)			
	
      ' CountryCode is a code property typed as CALNENIX.API.Core.CountryCode with
      ' PropertyTypeEnum.CodeProperty, so unlike the string columns it sets no MaxLength or
      ' TypeRef.
      p = New CALNENIX.API.Core.CodePropertyInfo()
      With CType(p, CALNENIX.API.Core.CodePropertyInfo)
        .Name = "CountryCode"
        .ColumnName = "COUNTRY_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.CountryCode)
        .Caption = "Country Code"
        .Description = "This code property displays the Country Code."
        .KeyPosition =  3
        .IsRequired = True
        .IsReadOnly.OnUpdate =  True
        .AccessModifier = AccessModifiers.Public
      End With
      schema.Add(p)			
	
        ' Registering the schema in Schemas is what makes all of the property descriptions above
        ' available to the collection.
        Schemas.Add(schema)
    End Sub
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim aType AS Type = App.GetAPITypeForInterface(GetType(ICustomerPostalMap))
      ' Looks for a public shared PropertyDescriptors on the concrete item type, inherited ones
      ' included through FlattenHierarchy. Such a method, shaped like the one in
      ' CustomerPhoneStructure, is invoked with no instance and no arguments.
      Dim m As System.Reflection.MethodInfo = aType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy) 
      If m Is Nothing Then 
        ' With no such method, TypeDescriptor.GetProperties returns every property of the item
        ' type in its default order, with no Bindable filter or chosen sequence.
        Return TypeDescriptor.GetProperties(aType)
        Else
          Return CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  
  End Class

End Namespace
