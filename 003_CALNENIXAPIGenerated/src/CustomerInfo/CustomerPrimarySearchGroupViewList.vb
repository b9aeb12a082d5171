' A typed, bindable, serializable collection over the CUS_PRIMARY_SEARCH_GROUP_VW database view.
' Each item is exposed through the ICustomerPrimarySearchGroupView interface. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then uses the list interface's name to build one
' schema of read-only columns keyed by MasterCustomerId and SubCustomerId, so it relies on
' InitializeClass having run first. Fill narrows loading to one customer by filtering on that same
' key pair. Add, AddNew, CreateNew, Remove and the Item accessor wrap the untyped base collection
' and cast to the item interface.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
  ''' <summary>A collection of Customer Primary Search Group View objects</summary>
  <Global.System.Serializable(), ComponentModel.Description("A collection of Customer Primary Search Group View objects")>
  <ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
  Public Class CustomerPrimarySearchGroupViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList

#Region " Constructors "
    ''' <summary>
    ''' Every constructor only forwards its arguments to BusinessObjectCollection; this one passes
    ''' none.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers on to the base collection
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a name and a parent business object to the base. InitializeClass keeps whatever
    ''' non-empty Name is in place and does not overwrite it.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This has the signature the .NET serialization runtime uses to rebuild an instance from a
    ''' SerializationInfo. That matters because the class carries the Serializable attribute.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Overrides "
    ''' <summary>
    ''' Replaces only an empty Name with the class name as a default, so any non-empty Name already
    ''' set is left unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then
        Name = "CustomerPrimarySearchGroupViewList"
      End If
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList)
      ' The concrete list and item types are looked up at runtime from their interfaces, not named
      ' directly. That is why the members below return and cast to interfaces rather than to a
      ' concrete class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Collection Specific Methods "
#Region " Accessors "
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView _
    Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList.Item
      Get
        ' An out-of-range index returns Nothing instead of throwing. With three items, index 2
        ' gives the third item, while 3 or -1 give Nothing. Because VB's And does not
        ' short-circuit, both comparisons are always evaluated.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)
        End If
        Return Nothing
      End Get
    End Property
#End Region

#Region " Fill By Methods "
    ''' <summary>
    ''' Reset runs first so that criteria from an earlier Fill do not build up alongside the new
    ''' ones. The two key filters are then added, and only after that does the base Fill load the
    ''' rows. SubCustomerId is turned into text with CStr, so 0 becomes "0".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Fill()
    End Sub
#End Region

#Region " Data Access Methods "
    ''' <summary>
    ''' Shadows hides the base Add for callers typed as this class. The result is Count - 1 taken
    ''' after the base Add, which is the last position. For example, adding to a list of 4 items
    ''' returns 4.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' This is the base AddNew's result, only cast to the item interface. The cast fails if the
    ''' base returns an object that does not implement ICustomerPrimarySearchGroupView.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList.AddNew
      Return CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)
    End Function

    ''' <summary>
    ''' BaseCreateNew supplies the object. It is marked with IsNewObjectFlag before being returned,
    ''' so it reads as new rather than as one loaded from the view.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList.CreateNew
      Dim Result As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
      Result.IsNewObjectFlag = True
      Return CType(Result, CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)
    End Function

    ''' <summary>
    ''' Takes the item interface type so that callers typed as this list can only pass items of the
    ''' view's own kind.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView) Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupViewList.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

#End Region

#Region " Default List Schema "
    ''' <summary>
    ''' Builds the single schema for this list. Each property info pairs an API property name with a
    ''' view column. All of them are marked fldReadOnly, matching the View object type set below.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oval As CALNENIX.API.Core.StringValuePropertyInfo
      Dim lval As CALNENIX.API.Core.LongValuePropertyInfo
      Dim ival As CALNENIX.API.Core.IntegerValuePropertyInfo
      Dim lpi As CALNENIX.API.Core.ListPropertyInfo
      Dim cpi As CALNENIX.API.Core.CodePropertyInfo
      ' The schema is filled inside the With block and only registered in Schemas at the very end.
      Dim listSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

      With listSchema
        ' This is the full name of the list interface, which InitializeClass must already have
        ' set.
        .Name = _ListInterface.FullName
        .ItemCaption = "Customer Primary Search Group View"
        .TableName = "CUS_PRIMARY_SEARCH_GROUP_VW"
        .DatabaseObjectType = DatabaseObjectTypeEnum.View

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "MasterCustomerId"
          .ColumnName = "MASTER_CUSTOMER_ID"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Master Customer Id"
          .Description = "This value property displays the customer ID. "
          .IsValueType = True
          .KeyPosition = 1
          ' The maximum length comes from a runtime parameter, not a constant. With zero-fill
          ' capitalization and left padding by '0', a length of 8 would turn "123" into
          ' "00000123".
          .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Numeric_Zero_Fill
          .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "CUSTOMER_ID"
        End With
        .Add(oval)

        ival = New CALNENIX.API.Core.IntegerValuePropertyInfo
        With ival
          .Name = "SubCustomerId"
          .ColumnName = "SUB_CUSTOMER_ID"
          .Type = GetType(Integer)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Sub Customer Id"
          .Description = "This value property displays the sub ID. "
          .IsValueType = True
          ' This is the second part of the key after MasterCustomerId, and together they are the
          ' pair that Fill filters on. Its values are limited to 0 through 999.
          .KeyPosition = 2

          .MinValue = 0
          .MaxValue = 999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(ival)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "SearchName"
          .ColumnName = "SEARCH_NAME"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Search Name"
          .Description = "This value property displays the Search Name."
          .IsValueType = True
          ' SearchName is required even though it is read-only, and it uses the wide
          ' 8000-character limit shared with LabelName and PrimarySearchGroup.
          .IsRequired = True
          .MaxLength = 8000
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "LabelName"
          .ColumnName = "LABEL_NAME"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Label Name"
          .Description = "This value property displays the Label Name."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8000
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "LastName"
          .ColumnName = "LAST_NAME"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Last Name"
          .Description = "This value property displays the Last Name."
          .IsValueType = True
          .MaxLength = 60
          ' Proper capitalization is applied to last names, as it is to City below. State uses
          ' Upper instead.
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "LAST_NAME"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "LastFirstName"
          .ColumnName = "LAST_FIRST_NAME"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Last First Name"
          .Description = "This value property displays the Last First Name."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "FULL_NAME"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PrimaryPhone"
          .ColumnName = "PRIMARY_PHONE"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Primary Phone"
          .Description = "This value property displays the Primary Phone."
          .IsValueType = True
          .MaxLength = 100
          .ValidationExpression = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PrimaryFax"
          .ColumnName = "PRIMARY_FAX"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Primary Fax"
          .Description = "This value property displays the Primary Fax."
          .IsValueType = True
          .MaxLength = 100
          .ValidationExpression = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PrimaryEmailAddress"
          .ColumnName = "PRIMARY_EMAIL_ADDRESS"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Primary Email Address"
          .Description = "This value property displays the Primary Email Address."
          .IsValueType = True
          .MaxLength = 100
          .ValidationExpression = "^.+@[\w-]+\.\w+"
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "EMAIL_ADDRESS"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PrimaryUrl"
          .ColumnName = "PRIMARY_URL"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Primary Url"
          .Description = "This value property displays the Primary Url."
          .IsValueType = True
          .MaxLength = 100
          .ValidationExpression = ""
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PrimarySearchGroup"
          .ColumnName = "PRIMARY_SEARCH_GROUP"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Primary Search Group"
          .Description = "This value property displays the Primary Search Group."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "varchar"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "City"
          .ColumnName = "CITY"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "City"
          .Description = "This value property displays the City."
          .IsValueType = True
          .MaxLength = 40
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "State"
          .ColumnName = "STATE"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "State"
          .Description = "This value property displays the State."
          .IsValueType = True
          .MaxLength = 40
          ' Upper capitalization is used for the state text, unlike the Proper rule on names and
          ' cities.
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "STATE_CODE"
        End With
        .Add(oval)

        oval = New CALNENIX.API.Core.StringValuePropertyInfo
        With oval
          .Name = "PostalCode"
          .ColumnName = "POSTAL_CODE"
          .Type = GetType(String)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Postal Code"
          .Description = "This value property displays the Postal Code."
          .IsValueType = True
          .MaxLength = 15
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "POSTAL_CODE"
        End With
        .Add(oval)

        lval = New CALNENIX.API.Core.LongValuePropertyInfo
        With lval
          .Name = "CustomerAddressId"
          .ColumnName = "CUS_ADDRESS_ID"
          .Type = GetType(Long)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
          .Caption = "Customer Address Id"
          .Description = "This value property displays the Customer Address Id."
          .IsValueType = True
          .IsRequired = True
          ' The bounds are plus or minus twelve nines, which is why a Long property info is used
          ' here instead of the integer one used for SubCustomerId.
          .MinValue = -999999999999
          .MaxValue = 999999999999
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(lval)

        ' The code parameters pick which code list supplies the values: Subsystem "CUS", Type
        ' "CUSTOMER_CLASS", and an extra option_1 value of "S". The value type is the dedicated
        ' CustomerClassCode type.
        cpi = New CALNENIX.API.Core.CodePropertyInfo
        With cpi
          .Name = "CustomerClassCode"
          .ColumnName = "CUSTOMER_CLASS_CODE"
          .IsValueType = True
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
          .Type = GetType(CALNENIX.API.Core.CustomerClassCode)
          .Caption = "Customer Class"
          .Description = "This code property displays the Customer Class."
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_CLASS", False))
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("option_1", "S", False))
        End With
        .Add(cpi)

        ' Unlike the class code, status uses the generic AppCode type and is narrowed only by
        ' subsystem and type, with no option parameter.
        cpi = New CALNENIX.API.Core.CodePropertyInfo
        With cpi
          .Name = "CustomerStatusCode"
          .ColumnName = "CUSTOMER_STATUS_CODE"
          .IsValueType = True
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
          .Type = GetType(CALNENIX.API.Core.AppCode)
          .Caption = "Customer Status"
          .Description = "This code property displays the Customer Status."
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_STATUS", False))
        End With
        .Add(cpi)

        ' CountryCode has no code parameters and, unlike the other two code properties, is not
        ' marked required.
        cpi = New CALNENIX.API.Core.CodePropertyInfo
        With cpi
          .Name = "CountryCode"
          .ColumnName = "COUNTRY_CODE"
          .IsValueType = True
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
          .Type = GetType(CALNENIX.API.Core.CountryCode)
          .Caption = "Country"
          .Description = "This code property displays the Country Code."
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
        End With
        .Add(cpi)

        ' This is a child list, not a column, so it has no ColumnName. It is linked through the
        ' relationship defined below instead.
        lpi = New CALNENIX.API.Core.ListPropertyInfo
        With lpi
          .Name = "Communications"
          .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunications)
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListType
          .Caption = "Communications"
          .Description = "This list property displays the Communications for the customer."
          .IsValueType = False
          .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunications)
          .Relationship.MinOccurs = 0
          .Relationship.MaxOccurs = 0
          ' Each RelationshipPair maps a property of this row to the property of the same name in
          ' the Communications collection, using the same two-part key that Fill uses.
          .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.DefaultLoadPropogation))
          .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.DefaultLoadPropogation))
          ' ComponentOfParent ties the Communications collection to its owning row rather than
          ' treating it as an independent list.
          .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ComponentOfParent
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.fldReadOnly
        End With
        .Add(lpi)
      End With
      ' Registering the schema is the step that makes the property definitions above available
      ' through Schemas.
      Schemas.Add(listSchema)
    End Sub
#End Region

#Region " Default Object Descriptors "
    ''' <summary>
    ''' This is a shared method, so it works without an instance. It resolves the concrete item type
    ''' and looks for a public static PropertyDescriptors on that type, including inherited ones
    ''' because of FlattenHierarchy. If it finds one, it invokes it with no target and no arguments.
    ''' Otherwise it falls back to the standard TypeDescriptor.GetProperties for the type.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim mi As System.Reflection.MethodInfo
      Dim type As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView))
      ' GetMethod with only a name throws AmbiguousMatchException if several public static
      ' overloads share this name. Invoking with no arguments also requires the method found to
      ' take no parameters.
      mi = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        Return TypeDescriptor.GetProperties(type)
      Else
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class
End Namespace
